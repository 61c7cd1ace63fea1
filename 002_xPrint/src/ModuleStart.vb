Module ModuleStart

    Public Sub Main(ByVal args() As String)
        Dim mainform As New Form1
        mainform.Text = "Obvodor xPrint"
        Application.Run(mainform)
    End Sub

End Module
