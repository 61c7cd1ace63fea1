' Watches a drive for XPS files being written. When a write settles, it stores the file's path in
' the current user's registry and starts xprint.exe from the application folder with that path.
' Form1_Load reads settings from Global.resx or the registry, picks the file names to watch, and
' arms one or two FileSystemWatcher instances, both feeding fws_changed. The fields creationtime
' and xpsfilename carry state between Changed events so that the burst of events from one write
' leads to a single launch. A tray icon stays visible while running, and double-clicking it offers
' to end the program.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' SynchronizingObject = Me makes the watchers raise their events on the form's UI thread, so
    ''' the Sleep in the handler blocks the interface while it waits.
    ''' </summary>
    Private WithEvents fws1 As New FileSystemWatcher With {.SynchronizingObject = Me}
    Private WithEvents fws2 As New FileSystemWatcher With {.SynchronizingObject = Me}

    ''' <summary>
    ''' Ticks of the last successful launch; 0 until then, so the first event always clears the
    ''' 3-second check.
    ''' </summary>
    Private creationtime As Long
    ''' <summary>
    ''' Path last written to the registry, compared with each event's path so that repeat events for
    ''' one file skip the registry write; cleared after each launch.
    ''' </summary>
    Private xpsfilename As String
    Private prochandle As Integer = 0

    Private Sub fws_changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fws1.Changed, fws2.Changed
        Try

            ' Only a path that differs from the last one recorded is written as LastFile. When the
            ' key cannot be opened the write fails, and the empty Catch leaves the registry
            ' unchanged.
            If e.FullPath <> xpsfilename Then
                Try
                    xpsfilename = e.FullPath
                    Dim key As Microsoft.Win32.RegistryKey
                    key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\xprint", True)
                    key.SetValue("LastFile", xpsfilename)
                    key.Close()

                Catch ex As Exception
                End Try
            End If


            Dim xprintexehandle As Integer
            Dim lpClassName As String = Nothing

            Dim lpWindowName As String = "Obvodor xPrint"
            xprintexehandle = FindWindow(lpClassName, lpWindowName)

            Dim filename As String = e.FullPath


            Try
                ' Events within 3 s of the last launch are ignored, since one write raises
                ' several Changed events.
                If Math.Abs(Now.Ticks - creationtime) > 3 * TimeSpan.TicksPerSecond Then
                    Dim fi As New FileInfo(filename)

                    ' Zero-length files, as seen right after creation, are skipped.
                    ' FileInfo.Length throws for a file that no longer exists, and the inner Catch
                    ' drops that error.
                    If fi.Length > 0 Then
                        Dim newproc As New Process
                        newproc.StartInfo.FileName = IO.Path.Combine(Application.StartupPath, "xprint.exe")
                        If File.Exists(filename) Then

                                ' Waits about 1 ms per 40 bytes so the writer can finish, capped
                                ' at 3 s: an 80,000-byte file waits 2,000 ms, while a 200,000-byte
                                ' file would be 5,000 and is cut to 3,000. The Double quotient is
                                ' rounded to Integer on assignment.
                                Dim timetosleep As Integer = fi.Length / 40
                                If timetosleep > 3000 Then timetosleep = 3000
                                System.Threading.Thread.Sleep(timetosleep)

                                ' The path is passed in quotes with an underscore just inside the
                                ' opening quote, e.g. "_C:\docs\a.xps".
                                newproc.StartInfo.Arguments = """_" & filename & """"
                                newproc.Start()
                                ' Only the handle is kept; disposing the Process object releases
                                ' it without ending xprint.exe.
                                prochandle = newproc.Handle
                                newproc.Dispose()
                                ' Stamping the launch time opens the 3-second window, and clearing
                                ' xpsfilename lets the next event for the same path write LastFile
                                ' again. DoEvents then pumps messages held up by the sleep.
                                creationtime = Now.Ticks
                                xpsfilename = ""
                                Application.DoEvents()
                            End If

                    End If
                End If
            Catch ex As Exception
                ' Resets to zero so the next event is not held back by the 3-second window. A
                ' failed start of xPrint goes on to the message below.
                creationtime = Nothing
                ' Only a Win32Exception, as raised when xprint.exe cannot be started, reaches the
                ' outer handler and its message; every other error in this block is dropped.
                If TypeOf ex Is System.ComponentModel.Win32Exception Then Throw
            End Try

        Catch ex As Exception 'File or directory could not be found
            ' Also reached by any error raised outside the inner Try.
            MessageBox.Show("Error starting xPrint.  Make sure that xPrint.exe is in the " & Application.StartupPath & " folder. ", "xPrint", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' ANSI FindWindow: a Nothing class name matches any window class, and the result is 0 when no
    ''' top-level window has the given title.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Hides the tray icon as the form closes so that it is removed from the notification area.
        NotifyIcon1.Visible = False

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Moves the form above the top edge of the screen so it stays out of view.
        Me.Top = -1440
        Dim xPrintFileWatcherHandle As Integer
        Dim lpClassName As String = Nothing
        Dim lpWindowName As String = "xPrint FileWatcher"
        ' The check runs before Me.Text is set below, so a match can only be another running
        ' instance, and End stops this one at once.
        xPrintFileWatcherHandle = FindWindow(lpClassName, lpWindowName)
        If xPrintFileWatcherHandle > 0 Then
            End
        End If

        Me.Text = "xPrint FileWatcher"
        Dim defaultdrive As String

        Dim XPSExtension1 As Boolean = False
        Dim XPSExtension2 As Boolean = False
        Dim DefaultDrive1 As String

        Try


            If IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Global.resx")) Then

                ' The file's entries are taken in their stored order into four slots: first flag,
                ' second flag, drive letter, and a fourth value.
                Dim RR As New System.Resources.ResXResourceReader(IO.Path.Combine(Application.StartupPath, "Global.resx"))
                Dim ss(3) As String
                Dim ind As Integer = 0
                Dim DE As System.Collections.DictionaryEntry
                For Each DE In RR
                    ss(ind) = DE.Value.ToString
                    ind = ind + 1
                Next
                RR.Close()

                ' An empty flag counts as True. Otherwise the string is converted to Boolean, and
                ' text that is not a Boolean value throws into the fallback Catch.
                If ss(0) = "" Then
                    XPSExtension1 = True
                Else
                    XPSExtension1 = ss(0)
                End If

                If ss(1) = "" Then
                    XPSExtension2 = True
                Else
                    XPSExtension2 = ss(1)
                End If

                DefaultDrive1 = ss(2)

                defaultdrive = ss(3)
            Else
                Dim key As Microsoft.Win32.RegistryKey
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\xprint", True)


                If Not key Is Nothing Then
                    ' Missing values default to True for both flags and to "C" for the drive.
                    XPSExtension1 = key.GetValue("XPSExtension1", True)
                    XPSExtension2 = key.GetValue("XPSExtension2", True)
                    DefaultDrive1 = key.GetValue("DefaultDrive", "C")

                    key.Close()

                Else
                    XPSExtension1 = True
                    XPSExtension2 = True
                    DefaultDrive1 = "C"
                End If
            End If

            ' Only a single character is accepted as a drive letter: "D" yields "D:\", while "" or
            ' "DE" falls back to "C".
            If DefaultDrive1 = "" OrElse DefaultDrive1.Length <> 1 Then DefaultDrive1 = "C"

            ' When the first flag is True, one watcher covers every .xps file on the whole drive.
            ' Otherwise two watchers cover only names ending in xprint.xps and the exact name
            ' x.xps. LastWrite makes each write to such a file raise Changed.
            If XPSExtension1 = True Then

                fws1.Path = DefaultDrive1 & ":\"
                fws1.Filter = "*.xps"
                fws1.IncludeSubdirectories = True
                fws1.NotifyFilter = IO.NotifyFilters.LastWrite
                fws1.EnableRaisingEvents = True

            Else

                fws1.Path = DefaultDrive1 & ":\"
                fws1.Filter = "*xprint.xps"
                fws1.IncludeSubdirectories = True
                fws1.NotifyFilter = IO.NotifyFilters.LastWrite
                fws1.EnableRaisingEvents = True
                fws2.Path = DefaultDrive1 & ":\"
                fws2.Filter = "x.xps"
                fws2.IncludeSubdirectories = True
                fws2.NotifyFilter = IO.NotifyFilters.LastWrite
                fws2.EnableRaisingEvents = True

            End If

            ' The tray icon is shown here only after the watchers are set up without error.
            NotifyIcon1.Visible = True
            Me.BringToFront()
        Catch ex As Exception
            ' Any settings failure still leaves the whole drive watched for every .xps file, on
            ' drive C when the drive named is absent.
            If DefaultDrive1 = "" OrElse DefaultDrive1.Length <> 1 OrElse Not IO.Directory.Exists(DefaultDrive1 & ":\") Then DefaultDrive1 = "C"

            fws1.Path = DefaultDrive1 & ":\"
            fws1.Filter = "*.xps"
            fws1.IncludeSubdirectories = True
            fws1.NotifyFilter = IO.NotifyFilters.LastWrite
            fws1.EnableRaisingEvents = True

        End Try

    End Sub

    ''' <summary>
    ''' TopMost keeps the confirmation above other windows. Yes hides the icon and ends the process,
    ''' and No restores normal stacking.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.TopMost = True
        Dim message As String
        message = "Are you sure you want to disable the xPrint?  "
        Dim messageboxresult As DialogResult = MessageBox.Show(message, "xPrint XPS Printer Driver Converter", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If messageboxresult = DialogResult.Yes Then

            NotifyIcon1.Visible = False
            End

        Else
            Me.TopMost = False
        End If
    End Sub

End Class
