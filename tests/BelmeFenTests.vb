Imports System.IO
Imports Xunit
Imports BelmeFen

Partial Public Class BelmeFenTests
    Implements IDisposable

    ''' <summary>
    ''' Guid with "N" gives 32 hex digits without dashes; xUnit makes a new class instance for each
    ''' test, so every test gets its own folder, created in New and removed in Dispose.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "belmefen" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Set by Start; Dispose disposes it only when a test made one.
    ''' </summary>
    Private form As Form1
    ' The size and resolution of the pages that MakePage and MakeTiff make.
    Private pagesize As New Size(400, 300)
    ''' <summary>
    ''' MakePage and MakeTiff read this and pagesize at each call, so a test that changes either
    ''' before MakeTiff gets pages of the new size or resolution.
    ''' </summary>
    Private resolution As New Size(200, 200)

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Removes the program's current-user registry key before each test; throwOnMissingSubKey
        ' False makes a missing key no error, so a code stored by
        ' RegisterKeepsTheCodeAndTheNextStartChecksIt cannot reach another test.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Daldanor Inc\BelmeFen", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        ' Recursive delete of the test folder with every TIFF, PDF and image written into it.
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Starts Form1 as the program does; the test runner's own argument is no picture,
    ''' so its "Cannot open" message is answered.</summary>
    Private Function Start() As Form1
        ' The field is set before Show so the helpers used afterwards reach the new form through
        ' it.
        form = New Form1
        ' Mono's dialogs would open in the folder of an earlier test, which is gone.
        form.OpenFileDialog1.InitialDirectory = folder
        form.SaveFileDialog1.InitialDirectory = folder
        ' AndAlso makes Click run only for a box titled Open File.
        Answering(Sub() form.Show(), Function(d) d.Text = "Open File" AndAlso Click(d, "OK"))
        ' FormText and the other inserting forms place a new object 50 units right of the window's
        ' left edge, so the window stays at the left of the screen.
        form.Location = Point.Empty
        Return form
    End Function

    ''' <summary>A page per colour, written as a new TIFF with Victor's calls.</summary>
    Private Function MakeTiff(ByVal ParamArray colors() As Color) As String
        ' Counting the files already named pages* gives each call a new name: pages0.tif first,
        ' then pages1.tif. With no colours the loop does nothing and the returned file is never
        ' written.
        Dim file As String = Path.Combine(folder, "pages" & Directory.GetFiles(folder, "pages*").Length & ".tif")
        For Each c As Color In colors
            Using page As Bitmap = MakePage(c)
                ' Each page goes through the form's create_vimage and is then written to the same
                ' file, so three colours give one TIFF of three pages, as
                ' OpenFileShowsPageOneOfEveryTiffPage expects.
                form.create_vimage(page)
                ' The resolution is set before each page is written, from the field's value at
                ' that moment.
                victor.tiffsetxyresolution(resolution.Width, resolution.Height, 2)
                victor.savetifpage(file, victor.vimage, 81, 0)
            End Using
        Next
        Return file
    End Function

    Private Function MakePage(ByVal c As Color) As Bitmap
        ' 24-bit RGB in the current pagesize and resolution; the caller owns the bitmap, and
        ' MakeTiff disposes it after writing.
        Dim page As New Bitmap(pagesize.Width, pagesize.Height, Imaging.PixelFormat.Format24bppRgb)
        page.SetResolution(resolution.Width, resolution.Height)
        Using g As Graphics = Graphics.FromImage(page)
            g.Clear(c)
        End Using
        Return page
    End Function

    Private Function Same(ByVal a As Color, ByVal b As Color) As Boolean
        ' True when red, green and blue each differ by less than 8, alpha ignored: (250, 5, 5)
        ' matches Red, (247, 0, 0) does not. CInt on the first operand makes the subtraction run
        ' on Integer, so 0 - 255 stays -255.
        Return Math.Abs(CInt(a.R) - b.R) < 8 AndAlso Math.Abs(CInt(a.G) - b.G) < 8 AndAlso Math.Abs(CInt(a.B) - b.B) < 8
    End Function

    ''' <summary>Runs action and returns the text of every message box it showed, each answered OK.</summary>
    Private Function Messages(ByVal action As Action) As String
        Dim said As String = ""
        Answering(action, Function(d)
                              ' Each box adds "title: text" and a line feed, so said stays "" when
                              ' none is shown and always ends in vbLf otherwise, which
                              ' WrongLicenceCodesLeaveTheDemo relies on.
                              said &= d.Text & ": " & MessageText(d) & vbLf
                              Click(d, "OK")
                              Return False
                          End Function)
        Return said
    End Function

    Private Sub SaveAs(ByVal item As ToolStripItem, ByVal file As String, ByVal filterindex As Integer)
        ' AnswerFileDialog still runs for the save dialog, but AndAlso False makes that part
        ' False; the whole is True only after a box titled Overwrite File is clicked OK.
        Answering(Sub() item.PerformClick(), Function(d) (AnswerFileDialog(d, file, filterindex, "Save") AndAlso False) OrElse (d.Text = "Overwrite File" AndAlso Click(d, "OK")))
    End Sub

    ''' <summary>Saves the document under the monochrome TIFF filter and returns the bit count of
    ''' the page at this index.</summary>
    Private Function MonoBits(ByVal index As Integer) As Integer
        ' Always the same mono.tif, so each call replaces the file an earlier call wrote.
        Dim mono As String = Path.Combine(folder, "mono.tif")
        SaveAs(form.SaveFileToolStripMenuItem, mono, 3)
        Dim info As victor.TiffData
        ' The index is zero-based: 0 is the first page and 2 the third. The page header is read
        ' into info, which is passed by reference.
        victor.tiffinfopagebyindex(mono, info, index)
        Return info.vbitcount
    End Function

    <Fact>
    Public Sub StartShowsTheStartPageAsTheDemo()
        Start()
        Assert.Same(form, frmMain)
        Assert.Equal("BelmeFen", form.Text)
        ' A fresh start shows the built-in start page rather than a file, and runs as the demo.
        Assert.Equal("Startpage", Field(form, "sourcefile"))
        Assert.True(Field(form, "demoversion"))
        Assert.Equal(850, ip.Width)
        Assert.Equal(Color.Black.ToArgb(), Field(form, "drawcolor").ToArgb())
    End Sub

    <Fact>
    Public Sub OpenFileShowsPageOneOfEveryTiffPage()
        Start()
        Dim file As String = MakeTiff(Color.Red, Color.Lime, Color.Blue)
        Answering(Sub() form.OpenFileToolStripMenuItem.PerformClick(), Function(d) AnswerFileDialog(d, file, 1, "Open"))
        ' Three pages counted, and currentpage counts from 1.
        Assert.Equal(3, Field(form, "nrpagessource"))
        Assert.Equal(1, Field(form, "currentpage"))
        Assert.True(Same(Color.Red, ip.GetPixel(10, 10)))
        Assert.Equal(200.0!, ip.HorizontalResolution)
        ' The box shows the 400-pixel page at half width, 200 pixels, matching the doubling of
        ' screen coordinates in these tests.
        Assert.Equal(200, form.PictureBox1.Image.Width)
        ' And rather than AndAlso evaluates all three, so one assertion covers them.
        Assert.True(form.SaveFileToolStripMenuItem.Enabled And form.SaveToolStripButton.Enabled And form.ToolStripButtonPageNext.Enabled)
        Assert.False(form.ToolStripButtonPagePrevious.Enabled)
    End Sub

    <Fact>
    Public Sub ABmpOpensAndSavesAtTheResolutionOfItsHeader()
        Start()
        ' 401 pixels: a 24-bit row of 1203 bytes is padded to 1204.
        pagesize = New Size(401, 300)
        Dim file As String = Path.Combine(folder, "page.bmp")
        Using page As Bitmap = MakePage(Color.Teal)
            page.SetResolution(72, 72)
            form.savebmp(page, file)
        End Using
        ' Opening the BMP shows no message at all.
        Assert.Equal("", Messages(Sub() form.openfile(file)))
        Assert.Equal(72, CInt(ip.HorizontalResolution))
        Dim tiff As String = Path.Combine(folder, "page.tif")
        SaveAs(form.SaveFileToolStripMenuItem, tiff, 2)
        Dim x, y, unit As Integer
        ' Reads the resolution stored in page 0 of the saved TIFF through by-reference arguments.
        victor.tiffgetxyresolutionpagebyindex(tiff, x, y, unit, 0)
        Assert.Equal(72, x)
        ' The colour page is reduced to 1 bit under the monochrome TIFF filter.
        Assert.Equal(1, MonoBits(0))
        Dim gif As String = Path.Combine(folder, "page.gif")
        SaveAs(form.SaveFileToolStripMenuItem, gif, 6)
        Using saved As New Bitmap(gif)
            Assert.True(Same(Color.Teal, saved.GetPixel(200, 150)))
            ' (200, 150) is the middle and (400, 299) the last pixel of the last row, which comes
            ' out right only when each row is read at its padded length.
            Assert.True(Same(Color.Teal, saved.GetPixel(400, 299)))
        End Using
        ' A file that cannot be written is said to be so.
        Dim said As String = ""
        Answering(Sub() form.SaveFileToolStripMenuItem.PerformClick(),
                  Function(d)
                      ' MessageText is empty for the save dialog, which falls through to the next
                      ' line; the first box with text is recorded and answered OK.
                      If MessageText(d) <> "" Then said = MessageText(d) : Return Click(d, "OK")
                      ' The missing subfolder leaves nowhere to write the file; AndAlso False
                      ' keeps the result False after the file dialog, as in SaveAs.
                      Return AnswerFileDialog(d, Path.Combine(folder, "missing", "page.png"), 7, "Save") AndAlso False
                  End Function)
        Assert.Equal("Cannot save file.", said)
    End Sub

    <Fact>
    Public Sub PageButtonsMoveThroughThePages()
        Start()
        form.openfile(MakeTiff(Color.Red, Color.Lime, Color.Blue))
        form.ToolStripButtonPageNext.PerformClick()
        Assert.True(Same(Color.Lime, ip.GetPixel(5, 5)))
        form.ToolStripButtonPageLast.PerformClick()
        Assert.True(Same(Color.Blue, ip.GetPixel(5, 5)))
        form.ToolStripButtonPagePrevious.PerformClick()
        ' Previous from the last of three pages gives 2.
        Assert.Equal(2, Field(form, "currentpage"))
        form.ToolStripButtonPageFirst.PerformClick()
        Assert.True(Same(Color.Red, ip.GetPixel(5, 5)))
        Answering(Sub() form.ToolStripButtonPageOther.PerformClick(), Function(d)
                                                                        ' The page-number dialog gets "3" in its first text
                                                                        ' box.
                                                                        All(d).OfType(Of TextBox)().First().Text = "3"
                                                                        Return Click(d, "OK")
                                                                    End Function)
        Assert.Equal(3, Field(form, "currentpage"))
        Dim said As String = ""
        Answering(Sub() form.ToolStripButtonPageOther.PerformClick(),
                  Function(d)
                      ' The page-number dialog is the box with a text box, and "7" is beyond the
                      ' three pages; the error box that follows has none, so its text is kept.
                      If All(d).OfType(Of TextBox)().Any() Then
                          All(d).OfType(Of TextBox)().First().Text = "7"
                          Return Click(d, "OK") AndAlso False
                      End If
                      said = MessageText(d)
                      Return Click(d, "OK")
                  End Function)
        Assert.Contains("Incorrext page number.", said)
        ' A refused number leaves the page at 3.
        Assert.Equal(3, Field(form, "currentpage"))
    End Sub

    ''' <summary>Puts a black 40 x 40 pixel picture on the page at (30, 20) on screen.</summary>
    Private Sub AddBlackObject()
        Dim picture As New Bitmap(40, 40, Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.Black)
        End Using
        ' At 200 dpi, the page's own resolution in these tests, the 40 pixels cover page 60 to 99
        ' by 40 to 79 once the box at screen (30, 20) is merged.
        picture.SetResolution(200, 200)
        ' Always slot 0, overwriting any object there, with currentpict moved to it.
        currentpict = 0
        bmp_insert(0) = picture
        ' Column 2 starts at "0", which the transparency test reads back after Cancel, and column
        ' 4 holds "bmp", the value a file image also gets.
        wininfo(0, 2) = "0" : wininfo(0, 4) = "bmp" : wininfo(0, 5) = "1" : wininfo(0, 6) = "0" : wininfo(0, 7) = "1"
        form.createpicturebox(30, 20)
    End Sub

    <Fact>
    Public Sub CommitMergesTheObjectsWithTheDemoLineAndRestoreDropsThem()
        Start()
        form.openfile(MakeTiff(Color.White))
        AddBlackObject()
        form.ButtonCommit.PerformClick()
        ' Page (80, 60) is inside the merged object and (120, 100) just past its corner.
        Assert.True(Same(Color.Black, ip.GetPixel(60 + 20, 40 + 20)))
        Assert.True(Same(Color.White, ip.GetPixel(60 + 60, 40 + 60)))
        Dim demo As Boolean = False
        ' Searches page columns 0 to 150 and rows 0 to 12 for a pixel under brightness 0.5; no
        ' object lies in that strip, so anything dark there comes from the committed demo line.
        For x As Integer = 0 To 150
            For y As Integer = 0 To 12
                If ip.GetPixel(x, y).GetBrightness() < 0.5 Then demo = True
            Next
        Next
        Assert.True(demo)
        Assert.True(form.RestoreCurrentPageToolStripMenuItem.Enabled)
        ' Restoring drops the merged object, so (80, 60) is white again.
        form.RestoreCurrentPageToolStripMenuItem.PerformClick()
        Assert.True(Same(Color.White, ip.GetPixel(80, 60)))
    End Sub

    <Fact>
    Public Sub SaveWritesEveryPageAsTiffAndPdfWithTheEdits()
        Start()
        form.openfile(MakeTiff(Color.Red, Color.Lime, Color.Blue))
        ' The edit goes on page 2.
        form.ToolStripButtonPageNext.PerformClick()
        AddBlackObject()
        form.ButtonCommit.PerformClick()
        Dim tiff As String = Path.Combine(folder, "saved.tif")
        SaveAs(form.SaveFileToolStripMenuItem, tiff, 2)
        Dim pages, first As Integer
        ' pages is filled by reference with the page count of the saved file.
        victor.tiffgetpageinfo(tiff, pages, first, 1)
        Assert.Equal(3, pages)
        Using saved As New Bitmap(tiff)
            ' Frame 1 is the second page, the edited one; (300, 250) lies outside the object and
            ' keeps the page's lime.
            saved.SelectActiveFrame(Imaging.FrameDimension.Page, 1)
            Assert.True(Same(Color.Black, saved.GetPixel(80, 60)))
            Assert.True(Same(Color.Lime, saved.GetPixel(300, 250)))
            Assert.Equal(200.0!, saved.HorizontalResolution)
        End Using
        ' Page index 2, the third page, is 1 bit under the monochrome filter.
        Assert.Equal(1, MonoBits(2))
        Dim pdf As String = Path.Combine(folder, "saved.pdf")
        SaveAs(form.SaveToolStripButton, pdf, 4)
        Dim text As String = IO.File.ReadAllText(pdf)
        Assert.StartsWith("%PDF", text)
        ' \b stops a "/Type /Pages" node from matching, leaving one match per page.
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(text, "/Type\s*/Page\b").Count)
        ' A 400 x 300 page at 200 dpi is 2 x 1.5 inches, which at 72 PDF points per inch is 144 x
        ' 108.
        Assert.Matches("/MediaBox\s*\[0 0 144 108\]", text)
    End Sub

    <Fact>
    Public Sub ABlackLineKeepsAOneBitPageOneBitAndARedLineMakesItEightBit()
        Start()
        pagesize = New Size(401, 300)
        form.openfile(MakeTiff(Color.White))
        Dim mono As String = Path.Combine(folder, "mono.tif")
        SaveAs(form.SaveFileToolStripMenuItem, mono, 3)
        ' The page is saved under the monochrome filter and reopened, so the lines are drawn on a
        ' 1-bit page.
        form.openfile(mono)
        Dim info As victor.TiffData
        For Each c As Color In {Color.Black, Color.Red}
            form.ButtonDrawLine.PerformClick()
            ' The colour dialog is preset, then answered OK through the select-colour button, so
            ' the line is drawn in c.
            form.ColorDialog1.Color = c
            Answering(Sub() form.ButtonSelectDrawColor.PerformClick(), Function(d) Click(d, "OK"))
            Drag(20, 50, 150, 50)
            form.ButtonCommit.PerformClick()
            ' The bottom-right page pixel stays white after each commit, away from the line at
            ' screen row 50.
            Assert.True(Same(Color.White, ip.GetPixel(400, 299)))
            Dim saved As String = Path.Combine(folder, c.Name & ".tif")
            SaveAs(form.SaveFileToolStripMenuItem, saved, 2)
            victor.tiffinfopagebyindex(saved, info, 0)
            ' Black keeps the page at 1 bit; the red pass, which adds a red line to the page
            ' already holding the black one, must give 8 bits.
            Assert.Equal(If(c = Color.Black, 1, 8), info.vbitcount)
        Next
    End Sub

    <Fact>
    Public Sub SaveFileWritesPdfForAPdfNameUnderAllFilesAndPngForAPngNameUnderPdf()
        Start()
        form.openfile(MakeTiff(Color.Red))
        Dim pdf As String = Path.Combine(folder, "all.pdf")
        ' Filter 1 with a .pdf name must write a PDF, recognised by its "%PDF" start.
        SaveAs(form.SaveFileToolStripMenuItem, pdf, 1)
        Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf))
        Dim png As String = Path.Combine(folder, "page.png")
        SaveAs(form.SaveFileToolStripMenuItem, png, 4)
        Using saved As New Bitmap(png)
            ' ImageFormat equality compares the format Guid, so this checks the bytes are PNG.
            Assert.Equal(Imaging.ImageFormat.Png, saved.RawFormat)
        End Using
    End Sub

    <Theory>
    <InlineData(6, "gif")>
    <InlineData(7, "png")>
    <InlineData(8, "jpg")>
    <InlineData(9, "bmp")>
    Public Sub SaveCurrentPageWritesTheImageTypeOfTheFilter(ByVal filterindex As Integer, ByVal ext As String)
        Start()
        pagesize = New Size(401, 300)
        form.openfile(MakeTiff(Color.Red, Color.Blue))
        form.ToolStripButtonPageNext.PerformClick()
        AddBlackObject()
        Dim file As String = Path.Combine(folder, "page." & ext)
        SaveAs(form.SaveCurrentPageOnlyAsToolStripMenuItem, file, filterindex)
        ' The second save to the same name goes through SaveAs's Overwrite File answer.
        SaveAs(form.SaveCurrentPageOnlyAsToolStripMenuItem, file, filterindex)
        ' Reading the bytes into a MemoryStream first keeps the Bitmap from holding the file open.
        Using saved As New Bitmap(New MemoryStream(IO.File.ReadAllBytes(file)))
            Assert.Equal(401, saved.Width)
            ' The saved page is the edited second page: the object is black at (80, 60) and the
            ' blue page shows in its last pixel.
            Assert.True(Same(Color.Black, saved.GetPixel(80, 60)))
            Assert.True(Same(Color.Blue, saved.GetPixel(400, 299)))
        End Using
    End Sub

    <Fact>
    Public Sub AnExtensionThatDoesNotFitTheFilterIsRefused()
        Start()
        form.openfile(MakeTiff(Color.Red))
        Dim file As String = Path.Combine(folder, "wrong.tif")
        Dim said As String = ""
        ' phase moves 0, 1, 2 over the boxes shown: 0 until the save dialog takes wrong.tif under
        ' filter 4, 1 until the box titled Save File is read and answered OK, then 2 cancels the
        ' next box.
        Dim phase As Integer = 0
        Answering(Sub() form.SaveFileToolStripMenuItem.PerformClick(),
                  Function(d)
                      If phase = 0 Then
                          If AnswerFileDialog(d, file, 4, "Save") Then phase = 1
                      ElseIf phase = 1 Then
                          If d.Text = "Save File" Then said = MessageText(d) : phase = 2 : Click(d, "OK")
                      Else
                          Return Click(d, "Cancel")
                      End If
                      Return False
                  End Function)
        Assert.Equal("File extension is inconsistent with the selected filte type.", said)
        ' Nothing is written under the refused name.
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub MonoConversionTurnsAColourPageBlackAndWhite()
        Start()
        Dim page As Bitmap = MakePage(Color.White)
        Using g As Graphics = Graphics.FromImage(page)
            g.FillRectangle(Brushes.DarkBlue, 0, 0, 100, 100)
        End Using
        ' With 1 the result must be 1-bit indexed; the dark blue square over 0 to 99 turns black
        ' and the white rest stays white.
        Dim mono As Bitmap = form.reducecolor(page, 1)
        Assert.Equal(Imaging.PixelFormat.Format1bppIndexed, mono.PixelFormat)
        Assert.Equal(Color.Black.ToArgb(), mono.GetPixel(50, 50).ToArgb())
        Assert.Equal(Color.White.ToArgb(), mono.GetPixel(300, 200).ToArgb())
    End Sub

    <Fact>
    Public Sub AboutSaysDemoVersionWithoutALicence()
        Start()
        Assert.Contains("DEMO VERSION", Messages(Sub() form.AboutToolStripMenuItem.PerformClick()))
    End Sub

    <Fact>
    Public Sub RegisterKeepsTheCodeAndTheNextStartChecksIt()
        Start()
        Answering(Sub() form.RegisterToolStripMenuItem.PerformClick(),
                  Function(d)
                      ' Only the Registration Code dialog gets the code typed; the result is True
                      ' only once the box titled Registration is clicked OK.
                      If d.Text = "Registration Code" Then All(d).OfType(Of TextBox)().First().Text = "ABCDEFGH1234-105123456789"
                      Return Click(d, "OK") AndAlso d.Text = "Registration"
                  End Function)
        Assert.Equal("ABCDEFGH1234-105123456789", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\BelmeFen").GetValue("Lic"))
        ' The first form is disposed, and a second Start runs inside Messages so that the message
        ' about the stored code is captured.
        form.Dispose()
        Dim said As String = Messages(Sub() Start())
        Assert.Contains("incorrect license code", said)
        Assert.True(Field(form, "demoversion"))
    End Sub

    <Theory>
    <InlineData("SHORT", "Demo mode*.")>
    <InlineData("ABCDEFGH9999105123456789", "Demo mode**.")>
    Public Sub WrongLicenceCodesLeaveTheDemo(ByVal code As String, ByVal message As String)
        Start()
        ' The private licensecode field is set through reflection, and checklicense is then run
        ' directly.
        form.GetType().GetField("licensecode", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, code)
        ' Messages ends each text with a line feed, so EndsWith matches the last message shown.
        Assert.EndsWith(message & vbLf, Messages(Sub() form.checklicense()))
        Assert.True(Field(form, "demoversion"))
        ' A refused code is cleared to empty.
        Assert.Equal("", Field(form, "licensecode"))
    End Sub

    <Fact>
    Public Sub HelpOpensThePdfBesideTheProgramOrSaysWhy()
        Start()
        Dim said As String = Messages(Sub() form.HelpToolStripMenuItem1.PerformClick())
        ' Either the help PDF exists next to the test program or the message about it starts with
        ' "Help:"; any text shown must be that message.
        Assert.True(IO.File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help_BelmeFen.pdf")) Or said.StartsWith("Help:"))
        Assert.True(said = "" Or said.StartsWith("Help:"))
    End Sub

    <Fact>
    Public Sub PdfMarkupLinkShowsItsMessage()
        Start()
        ' The handler is private, so it is found by reflection and invoked with Nothing for both
        ' sender and event arguments.
        Dim handler = GetType(Form1).GetMethod("LinkLabelPDFMarkup_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.StartsWith("PDF Markup: For markup of PDF files", Messages(Sub() handler.Invoke(form, New Object() {Nothing, Nothing})))
    End Sub

End Class
