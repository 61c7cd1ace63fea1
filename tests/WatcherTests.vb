Imports System.IO
Imports Xunit

''' <summary>The watcher ends with End, so each test starts it as its own process, in a folder
''' of its own that holds the programs (linked from bin) and the stand-in drive "C:\".</summary>
Public Class WatcherTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a new folder named with a 32-digit hex GUID, and xUnit makes one
    ''' instance per test, so no two tests share files.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "watcher" & Guid.NewGuid().ToString("N"))
    Private ReadOnly drive As String
    Private ReadOnly started As New List(Of Process)

    Public Sub New()
        ' On Linux "C:\" is not a rooted path, so Combine makes a folder literally named C:\
        ' inside folder. Its sub folder lets tests write below the drive root.
        drive = Path.Combine(folder, "C:\")
        Directory.CreateDirectory(Path.Combine(drive, "sub"))
        ' Every file of the test's bin folder is copied, so the programs run from folder and a
        ' test can delete its own xprint.exe.
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(bin)
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        ' CreateSubKey opens the settings key or creates it, so a later read of LastFile finds the
        ' key.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Daldanor Inc\xprint").Close()
        StopXPrint()
    End Sub

    Private Function Watcher() As Process
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(folder, "xPrintFileWatcher.exe") & """") With {.WorkingDirectory = folder, .UseShellExecute = False})
        started.Add(p)
        Return p
    End Function

    ''' <summary>The command lines of the running xprint.exe processes started from this folder.</summary>
    Private Function XPrints() As List(Of String)
        Dim found As New List(Of String)
        For Each d As String In Directory.GetDirectories("/proc")
            ' Entries of /proc that are not processes, or processes that end during the scan,
            ' throw and are skipped.
            Try
                ' cmdline separates arguments with NUL characters; turning them into spaces makes
                ' the command line one searchable string.
                Dim cmd As String = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                If cmd.Contains(Path.Combine(folder, "xprint.exe")) Then found.Add(cmd)
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function

    Private Sub StopXPrint()
        For Each d As String In Directory.GetDirectories("/proc")
            Try
                ' Each process folder under /proc is named by its process id. Names that are not
                ' numbers fail in CInt and fall into the Catch.
                If File.ReadAllText(Path.Combine(d, "cmdline")).Contains(Path.Combine(folder, "xprint.exe")) Then Process.GetProcessById(CInt(Path.GetFileName(d))).Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>Starts the watcher with a Global.resx that holds these settings.</summary>
    Private Sub WatcherWith(ByVal extension1 As String, ByVal drive As String)
        ' The resx is written, and flushed by Close, before the watcher starts, so the watcher
        ' sees these settings at startup. The sleep then gives it five seconds to begin watching.
        Dim writer As New Resources.ResXResourceWriter(Path.Combine(folder, "Global.resx"))
        writer.AddResource("XPSExtension1", extension1)
        writer.AddResource("XPSExtension2", "True")
        writer.AddResource("DefaultDrive", drive)
        writer.Close()
        Watcher()
        Threading.Thread.Sleep(5000)
    End Sub

    Private Sub Write(ByVal name As String)
        ' The text is not empty, because an empty .xps starts nothing.
        File.WriteAllText(Path.Combine(drive, name), "xps")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In started
            If Not p.HasExited Then p.Kill()
        Next
        StopXPrint()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ASecondStartEndsAtOnce()
        Dim first As Process = Watcher()
        Threading.Thread.Sleep(5000)
        Dim second As Process = Watcher()
        ' The second watcher must exit on its own within 10 seconds while the first keeps running.
        Assert.True(second.WaitForExit(10000))
        Assert.False(first.HasExited)
    End Sub

    <Fact>
    Public Sub AnXpsWrittenUnderTheDriveStartsXPrintOnceAndIsStored()
        Watcher()
        Threading.Thread.Sleep(5000)
        Write("sub/a.xps")
        Threading.Thread.Sleep(1000)
        ' The same file written twice, a second apart, must start xprint.exe only once; the later
        ' two-second wait gives any second start time to show.
        Write("sub/a.xps")
        Assert.True(WaitFor(Function() XPrints().Count > 0, 10))
        Threading.Thread.Sleep(2000)
        Dim running As List(Of String) = XPrints()
        Assert.Equal(1, running.Count)
        Dim stored As String = Path.Combine("C:\", "sub/a.xps")
        ' The stored path reaches xprint.exe with a leading underscore and is also recorded as
        ' LastFile.
        Assert.Contains("_" & stored, running(0))
        Assert.Equal(stored, Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\xprint").GetValue("LastFile"))
    End Sub

    <Fact>
    Public Sub GlobalResxWithTheFirstFlagFalseWatchesOnlyXprintNames()
        WatcherWith("False", "C")
        Write("other.xps")
        Threading.Thread.Sleep(4000)
        Assert.Empty(XPrints())
        Write("sub/x.xps")
        Assert.True(WaitFor(Function() XPrints().Count > 0, 10))
    End Sub

    <Fact>
    Public Sub ADriveThatIsAbsentLeavesDriveCWatched()
        WatcherWith("True", "Q")
        Write("sub/a.xps")
        Assert.True(WaitFor(Function() XPrints().Count > 0, 10))
    End Sub

    ''' <summary>
    ''' FindWindowA returns a nonzero handle when a top-level window with this title exists; passing
    ''' Nothing as the class name matches any class.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    <Fact>
    Public Sub AMissingXPrintIsSaidToBeMissing()
        ' With xprint.exe gone from folder, the watcher must show a window titled xPrint instead
        ' of starting it.
        File.Delete(Path.Combine(folder, "xprint.exe"))
        Watcher()
        Threading.Thread.Sleep(5000)
        Write("sub/a.xps")
        Assert.True(WaitFor(Function() FindWindow(Nothing, "xPrint") <> 0, 10))
    End Sub

    <Fact>
    Public Sub AnEmptyFileStartsNothing()
        Watcher()
        Threading.Thread.Sleep(5000)
        File.WriteAllText(Path.Combine(drive, "empty.xps"), "")
        Threading.Thread.Sleep(4000)
        Assert.Empty(XPrints())
    End Sub

    <Fact>
    Public Sub TrayDoubleClickAnsweredNoKeepsTheWatcher()
        Dim form As New xPrintFileWatcher.Form1
        Dim asked As String = Nothing
        ' The tray handler is private, so it is called by reflection, with Nothing for both sender
        ' and event args.
        Dim handler = GetType(xPrintFileWatcher.Form1).GetMethod("NotifyIcon1_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Answering(Sub() handler.Invoke(form, New Object() {Nothing, Nothing}),
                  Function(f)
                      asked = f.Text
                      Return Click(f, "No")
                  End Function)
        Assert.Equal("xPrint XPS Printer Driver Converter", asked)
        Assert.False(form.TopMost)
        Assert.False(form.IsDisposed)
    End Sub

End Class
