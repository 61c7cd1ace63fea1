Imports System.IO
Imports Xunit

Public Class xPrintTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a folder with a fresh GUID name, so files never clash between tests.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "xprint" & Guid.NewGuid().ToString("N"))
    Private form As xPrint.Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Deleting the settings key, with no error when it is absent, makes each test start with
        ' no saved folders or flags.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Daldanor Inc\xprint", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Form1 shown, holding three 400 x 300 pages at 200 dpi (red, green, blue) as the
    ''' WPF reader hands them on, for the .xps file doc.xps.</summary>
    Private Function Opened() As xPrint.Form1
        form = New xPrint.Form1
        form.Show()
        form.OpenFileDialog1.InitialDirectory = folder
        form.SaveFileDialog1.InitialDirectory = folder
        form.SaveFileDialog2.InitialDirectory = folder
        Dim pages As New List(Of Bitmap)
        ' Each page is 400 by 300 pixels tagged at 200 dpi, and the later rescaling reads that
        ' tag; Lime is pure green.
        For Each c As Color In {Color.Red, Color.Lime, Color.Blue}
            Dim page As New Bitmap(400, 300)
            page.SetResolution(200, 200)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(c)
            End Using
            pages.Add(page)
        Next
        Dim xps As String = Path.Combine(folder, "doc.xps")
        ' The file only has to exist with known text, since Opened hands the pages in through
        ' loadpages and never parses it.
        File.WriteAllText(xps, "xps")
        ' xpsfile is private and is normally set by openxps, which needs WPF, so it is set here by
        ' reflection.
        form.GetType().GetField("xpsfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, xps)
        form.loadpages(pages)
        Return form
    End Function

    Private Sub SaveAs(ByVal item As Object, ByVal file As String, ByVal filterindex As Integer, ByVal choice As String)
        ' AndAlso False keeps the answer False after the file dialog is filled in, so the timer
        ' goes on and clicks choice on the FormSave that follows for an existing file. For a new
        ' file no FormSave appears, and Answering stops when the click returns.
        Answering(Sub() item.PerformClick(), Function(d) (AnswerFileDialog(d, file, filterindex, "Save") AndAlso False) OrElse Click(d, choice))
    End Sub

    Private Function Bits(ByVal file As String, ByVal page As Integer) As Integer
        Dim info As xPrint.victor.TiffData
        ' tiffinfopagebyindex fills info by reference for a zero-based page, and vbitcount is that
        ' page's bits per pixel.
        xPrint.victor.tiffinfopagebyindex(file, info, page)
        Return info.vbitcount
    End Function

    Private Function PageCount(ByVal file As String) As Integer
        Dim pages, first As Integer
        ' The page count of the file is returned through pages, which is passed by reference.
        xPrint.victor.tiffgetpageinfo(file, pages, first, 1)
        Return pages
    End Function

    Private Function Messages(ByVal action As Action) As String
        Dim said As String = ""
        Answering(action, Function(d)
                              ' A form with no message-box text returns False so the timer keeps
                              ' looking. Each message adds a "title: text" line before OK is
                              ' clicked.
                              If MessageText(d) = "" Then Return False
                              said &= d.Text & ": " & MessageText(d) & vbLf
                              Return Click(d, "OK")
                          End Function)
        Return said
    End Function

    <Fact>
    Public Sub StartOpensTheTitledWindowWithMenusAndToolbar()
        Dim title As String = Nothing
        Dim menus As Integer, buttons As Integer
        ' The first new visible form is taken to be the main window; its title and item counts are
        ' read before it is closed.
        Answering(Sub() xPrint.ModuleStart.Main(New String() {}),
                  Function(f)
                      Dim main As xPrint.Form1 = f
                      title = main.Text
                      menus = main.MenuStrip1.Items.Count
                      buttons = main.ToolStrip1.Items.Count
                      main.Close()
                      Return True
                  End Function)
        Assert.Equal("Obvodor xPrint", title)
        Assert.True(menus >= 3)
        Assert.True(buttons >= 5)
    End Sub

    <Theory>
    <InlineData("Append", "Append")>
    <InlineData("Overwrite", "Overwrite")>
    <InlineData("Cancel", "")>
    Public Sub FormSaveLeavesTheChoiceInTag(ByVal button As String, ByVal tag As String)
        Dim dialog As New xPrint.FormSave
        ' ShowDialog returns once a button is clicked; Cancel must leave Tag as the empty string.
        Answering(Sub() dialog.ShowDialog(), Function(f) Click(f, button))
        Assert.False(dialog.Visible)
        Assert.Equal(tag, dialog.Tag)
    End Sub

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    ''' <summary>Started as the watcher starts it, xPrint opens the file: here WPF is missing, so
    ''' its open routine says so in the message titled "Open XPS File".</summary>
    <Fact>
    Public Sub StartWithAnXpsArgumentOpensIt()
        Dim xps As String = Path.Combine(folder, "printed.xps")
        File.WriteAllText(xps, "xps")
        ' The argument is the path with a leading underscore, as the watcher passes it. Running
        ' xprint.exe as a separate process lets the test kill it whatever it shows.
        Dim xprint As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xprint.exe") & """ ""_" & xps & """") With {.UseShellExecute = False})
        Try
            ' "Open XPS File" is the title of the message openxps shows when WPF cannot read the
            ' file, and the main window must be up beside it.
            Assert.True(WaitFor(Function() FindWindow(Nothing, "Open XPS File") <> 0, 20))
            Assert.NotEqual(0, FindWindow(Nothing, "Obvodor xPrint"))
        Finally
            xprint.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OpenXpsFileFromTheDialogOpensItThroughWpf()
        Opened()
        Dim xps As String = Path.Combine(folder, "doc.xps")
        Dim said As String = ""
        Answering(Sub() form.OpenXPSFileToolStripMenuItem.PerformClick(),
                  Function(d)
                      If MessageText(d) <> "" Then said = MessageText(d) : Return Click(d, "OK")
                      ' When no message is showing, the file dialog is answered with filter 1
                      ' (.xps). AndAlso False keeps the timer running for the message that
                      ' follows.
                      Return AnswerFileDialog(d, xps, 1, "Open") AndAlso False
                  End Function)
        Assert.Contains("Cannot read " & xps, said)
    End Sub

    <Fact>
    Public Sub OpenedPagesShowAndThePageButtonsMoveThroughThem()
        Opened()
        Assert.True(form.SaveAsToolStripMenuItem.Enabled And form.EditToolStripMenuItem.Enabled And form.ToolStripButtonMarkup.Enabled And form.ButtonSave.Enabled)
        Dim pages As List(Of Bitmap) = Field(form, "pages")
        ' Assert.Same checks that the very bitmaps handed to loadpages are shown, not copies of
        ' them.
        Assert.Same(pages(0), form.PictureBox1.Image)
        form.ToolStripButtonNextPage.PerformClick()
        Assert.Same(pages(1), form.PictureBox1.Image)
        form.ToolStripButtonLastPage.PerformClick()
        Assert.False(form.ToolStripButtonNextPage.Enabled)
        form.ToolStripButtonPreviousPage.PerformClick()
        form.ToolStripButtonFirstPage.PerformClick()
        Assert.Same(pages(0), form.PictureBox1.Image)
        Answering(Sub() form.ToolStripButtonSelectPage.PerformClick(), Function(d)
                                                                          ' The page prompt has one text box, and "3" is typed
                                                                          ' into it before OK is clicked.
                                                                          All(d).OfType(Of TextBox)().First().Text = "3"
                                                                          Return Click(d, "OK")
                                                                      End Function)
        Assert.Same(pages(2), form.PictureBox1.Image)
        Assert.Equal("Page 3 of 3", form.ToolStripLabelPages.Text)
    End Sub

    <Fact>
    Public Sub SaveAsTiffKeepsTheDepthExceptionsAndResolutionAndAppends()
        Opened()
        ' Index 0 saves one bit per pixel, but page 2, listed as special, keeps 24-bit colour.
        ' Saving at 100 dpi halves the 400-pixel width to 200.
        form.ComboBoxColorDepth.SelectedIndex = 0
        form.TextBoxColorExceptPages.Text = "2"
        form.ComboBoxResolution.SelectedItem = "100"
        Dim tiff As String = Path.Combine(folder, "doc.tif")
        ' The file is new here, so no FormSave appears and Append is never clicked.
        SaveAs(form.SaveAsToolStripMenuItem, tiff, 1, "Append")
        Assert.Equal(3, PageCount(tiff))
        Assert.Equal({1, 24, 1}, {Bits(tiff, 0), Bits(tiff, 1), Bits(tiff, 2)})
        Using saved As New Bitmap(New MemoryStream(File.ReadAllBytes(tiff)))
            Assert.Equal(200, saved.Width)
            Assert.Equal(100.0!, saved.HorizontalResolution)
        End Using
        form.ComboBoxColorDepth.SelectedIndex = 1
        ' The file exists now, so Append adds three more pages. The sixth page is document page 3,
        ' which is not special, so it is saved as 8-bit gray.
        SaveAs(form.ButtonSave, tiff, 1, "Append")
        Assert.Equal(6, PageCount(tiff))
        Assert.Equal(8, Bits(tiff, 5))
        ' Overwrite deletes the file first, so only the three new pages remain.
        SaveAs(form.ToolStripButtonSaveFile, tiff, 1, "Overwrite")
        Assert.Equal(3, PageCount(tiff))
    End Sub

    <Fact>
    Public Sub SaveAsPdfWritesEveryPageAsPdfA()
        Opened()
        form.CheckBoxPDFA.Checked = True
        Dim pdf As String = Path.Combine(folder, "doc.pdf")
        ' Filter 2 is PDF, although savefile decides the format by the .pdf extension.
        SaveAs(form.SaveAsToolStripMenuItem, pdf, 2, "Append")
        Dim text As String = File.ReadAllText(pdf)
        ' \b stops "/Type /Pages" from matching, so each page object is counted once.
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(text, "/Type\s*/Page\b").Count)
        Assert.Contains("pdfaid", text)
        ' At the default 200 dpi, 400 by 300 pixels become 400 × 72 / 200 = 144 by 300 × 72 / 200
        ' = 108 points.
        Assert.Matches("/MediaBox\s*\[0 0 144 108\]", text)
    End Sub

    <Fact>
    Public Sub SaveSerializedWritesOneFilePerPage()
        Opened()
        ' part.tif is split into part_1.tif, part_2.tif and part_3.tif, one page each.
        SaveAs(form.SaveSerializedToolStripMenuItem, Path.Combine(folder, "part.tif"), 1, "Append")
        For n As Integer = 1 To 3
            Assert.Equal(1, PageCount(Path.Combine(folder, "part_" & n & ".tif")))
        Next
    End Sub

    <Fact>
    Public Sub CopyRenameCopiesTheOpenXpsFile()
        Opened()
        Dim copy As String = Path.Combine(folder, "renamed.xps")
        SaveAs(form.RenameToolStripMenuItem, copy, 1, "Append")
        Assert.Equal("xps", File.ReadAllText(copy))
    End Sub

    <Fact>
    Public Sub SetupKeepsTheWatcherSettingsAndTheDefaultFolders()
        Opened()
        Answering(Sub() form.ToolStripButtonSetup.PerformClick(),
                  Function(d)
                      Dim setup As xPrint.FormSetup = d
                      setup.CheckBoxXPSExtension1.Checked = False
                      ' The drive letter is typed in lower case and must be stored as "D".
                      setup.TextBoxDrive.Text = "d"
                      setup.TextBoxFolders(0).Text = folder
                      Return Click(d, "OK")
                  End Function)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\xprint")
        Assert.Equal("False", key.GetValue("XPSExtension1"))
        Assert.Equal("True", key.GetValue("XPSExtension2"))
        Assert.Equal("D", key.GetValue("DefaultDrive"))
        Assert.Equal(folder, key.GetValue("DefaultFolder1"))
        ' Available is read rather than Visible, because a ToolStripItem's Visible reports False
        ' while its menu is not dropped down.
        Assert.True(form.DefaultFolder1ToolStripMenuItem.Available)
        Assert.False(form.DefaultFolder2ToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub DefaultFolderSavesStraightIntoIt()
        ' The folder is stored before Opened, so readsettings in Form1_Load already shows the
        ' item.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Daldanor Inc\xprint").SetValue("DefaultFolder2", folder)
        Opened()
        form.DefaultFolder2ToolStripMenuItem.PerformClick()
        ' With no Save As done yet, the default filter gives .tif, and the file is named after
        ' doc.xps.
        Assert.Equal(3, PageCount(Path.Combine(folder, "doc.tif")))
    End Sub

    <Fact>
    Public Sub AboutNamesTheProgramHelpIsBesideItAndExitCloses()
        Opened()
        Dim said As String = Messages(Sub() form.AboutToolStripMenuItem.PerformClick())
        Assert.Contains("Obvodor xPrint" & vbCrLf & "Version ", said)
        Assert.Contains("Copyright", said)
        Dim help As String = Messages(Sub() form.ToolStripButtonHelp.PerformClick())
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help_xPrint.pdf")))
        ' Opening the help PDF needs a viewer; without one, the error appears in a box titled
        ' Help, so either outcome passes.
        Assert.True(help = "" Or help.StartsWith("Help:"))
        form.ExitToolStripMenuItem.PerformClick()
        ' Closing a form that was shown modeless disposes it.
        Assert.True(form.IsDisposed)
    End Sub

    Private Function Running(ByVal program As String, ByVal argument As String) As Boolean
        For Each d As String In Directory.GetDirectories("/proc")
            Try
                Dim cmd As String = File.ReadAllText(Path.Combine(d, "cmdline"))
                If cmd.Contains(program) AndAlso cmd.Contains(argument) Then
                    ' The matching process is killed so the program started by the test does not
                    ' outlive it.
                    Process.GetProcessById(CInt(Path.GetFileName(d))).Kill()
                    Return True
                End If
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    <Fact>
    Public Sub MarkupStartsBelmeFenWithTheSavedFile()
        Opened()
        form.ButtonMarkup.PerformClick()
        ' With nothing saved yet, markup first saves a temporary TIFF, and its path is read from
        ' the private field.
        Dim saved As String = Field(form, "lastsavedfile")
        Assert.Equal(3, PageCount(saved))
        Assert.True(WaitFor(Function() Running("BelmeFen.exe", saved), 10))
    End Sub

    <Fact>
    Public Sub SpecialPagesTakeNumbersAndRangesAndRefuseOtherText()
        Opened()
        form.TextBoxColorExceptPages.Text = "1, 3-5"
        Assert.Equal({1, 3, 4, 5}, form.exceptpages())
        form.TextBoxColorExceptPages.Text = "2,x-4"
        Dim result As List(Of Integer) = New List(Of Integer)
        ' result starts as a list, not Nothing, so Assert.Null proves that exceptpages returned
        ' Nothing after the message.
        Assert.Contains("""x-4"" is neither a page number", Messages(Sub() result = form.exceptpages()))
        Assert.Null(result)
    End Sub

End Class
