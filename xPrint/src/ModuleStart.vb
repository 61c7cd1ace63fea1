Module ModuleStart

    <STAThread()> _
    Public Sub Main(ByVal args() As String)
        Dim mainform As New Form1
        mainform.Text = "Obvodor xPrint"
        ' The watcher starts xPrint with "_" and the path of the new .xps file.
        If args.Length > 0 AndAlso args(0).StartsWith("_") Then AddHandler mainform.Shown, Sub() mainform.openxps(args(0).Substring(1))
        Application.Run(mainform)
    End Sub

End Module
