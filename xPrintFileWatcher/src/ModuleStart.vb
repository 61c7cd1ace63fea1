''' <summary>
''' Entry point that opens the watcher form only when no top-level window titled "xPrint
''' FileWatcher" exists. FindWindow returns 0 when none is found, and a nonzero handle ends the
''' process at once instead of starting a second instance.
''' </summary>
Module ModuleStart
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

Public Sub main()

        Dim xPrintFileWatcherHandle As Integer
        Dim lpClassName As String = Nothing
        Dim lpWindowName As String = "xPrint FileWatcher"
        xPrintFileWatcherHandle = FindWindow(lpClassName, lpWindowName)
        If xPrintFileWatcherHandle > 0 Then
            End
        Else

            Dim NowRunning As New Form1

            Application.Run(NowRunning)

        End If


    End Sub


End Module
