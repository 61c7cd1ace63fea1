Imports System.IO

Partial Class Form1

    ''' <summary>
    ''' Path of the open .xps, or "" until one is loaded. Save dialogs take their suggested name
    ''' from it, the copy command reads it, and the status bar shows it.
    ''' </summary>
    Private xpsfile As String = ""
    ''' <summary>
    ''' One bitmap per page, in order; page numbers elsewhere are 1-based, so page n is pages(n -
    ''' 1).
    ''' </summary>
    Private pages As New List(Of Bitmap)
    Private currentpage As Integer
    ''' <summary>
    ''' Set by each successful savefile and cleared by loadpages; markup reuses it only when it
    ''' names a .tif file.
    ''' </summary>
    Private lastsavedfile As String = ""
    ''' <summary>
    ''' Three entries, 0 to 2, for default folders 1 to 3; "" means unset, which hides the matching
    ''' menu item.
    ''' </summary>
    Private defaultfolders(2) As String

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' pagetovimage reads this order by index: 0 gives 1 bit, 1 gives 8-bit gray, and 2 keeps
        ' 24-bit colour.
        ComboBoxColorDepth.Items.AddRange(New Object() {"Black & White (1 bit)", "Gray (8 bit)", "Color (24 bit)"})
        ComboBoxColorDepth.SelectedIndex = 0
        ComboBoxResolution.Items.AddRange(New Object() {"100", "150", "200", "300", "600"})
        ComboBoxResolution.SelectedItem = "200"
        OpenFileDialog1.Filter = "XPS Files (*.xps)|*.xps|All Files (*.*)|*.*"
        ' Filter 2 is PDF. The default-folder items read FilterIndex to choose .pdf, while
        ' savefile itself goes by the extension.
        SaveFileDialog1.Filter = "TIFF File (*.tif)|*.tif|PDF File (*.pdf)|*.pdf"
        ' FormSave asks about an existing file.
        SaveFileDialog1.OverwritePrompt = False
        SaveFileDialog2.Filter = "XPS Files (*.xps)|*.xps"
        PictureBox1.Location = New Point(0, 0)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        readsettings()
    End Sub

    ''' <summary>Shows the default folders that Setup has set.</summary>
    Sub readsettings()
        ' OpenSubKey returns Nothing when the key does not exist, which leaves every folder "" and
        ' every item hidden; a missing value also reads as "".
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(FormSetup.settingskey)
        Dim items() As ToolStripMenuItem = {DefaultFolder1ToolStripMenuItem, DefaultFolder2ToolStripMenuItem, DefaultFolder3ToolStripMenuItem}
        For n As Integer = 0 To 2
            defaultfolders(n) = ""
            If Not key Is Nothing Then defaultfolders(n) = key.GetValue("DefaultFolder" & (n + 1), "")
            items(n).Text = "Default Folder " & (n + 1) & ": " & defaultfolders(n)
            items(n).Visible = (defaultfolders(n) <> "")
        Next
        If Not key Is Nothing Then key.Close()
    End Sub

#Region " Open "

    ''' <summary>
    ''' Every page of an .xps file as a bitmap at dpi. This is the one place that uses WPF, which
    ''' does not run under Mono.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Function xpstobitmaps(ByVal filename As String, ByVal dpi As Integer) As List(Of Bitmap)
        ' NoInlining keeps the WPF types out of openxps itself, so their failure to load surfaces
        ' at the call inside openxps's Try.
        Dim result As New List(Of Bitmap)
        Using document As New System.Windows.Xps.Packaging.XpsDocument(filename, FileAccess.Read)
            Dim paginator As System.Windows.Documents.DocumentPaginator = document.GetFixedDocumentSequence().DocumentPaginator
            For n As Integer = 0 To paginator.PageCount - 1
                Dim page As System.Windows.Documents.DocumentPage = paginator.GetPage(n)
                ' page.Size is in WPF units of 1/96 inch, so a page 816 units wide (8.5 inches) at
                ' 200 dpi renders 1700 pixels wide.
                Dim render As New System.Windows.Media.Imaging.RenderTargetBitmap(CInt(page.Size.Width * dpi / 96), CInt(page.Size.Height * dpi / 96), dpi, dpi, System.Windows.Media.PixelFormats.Pbgra32)
                render.Render(page.Visual)
                Dim encoder As New System.Windows.Media.Imaging.PngBitmapEncoder
                encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(render))
                ' The PNG round trip turns the WPF bitmap into a GDI+ Bitmap. The stream stays
                ' open because a Bitmap made from a stream needs it for the bitmap's lifetime.
                Dim stream As New MemoryStream
                encoder.Save(stream)
                Dim bmp As New Bitmap(stream)
                ' pagetovimage later rescales from this dpi tag to the save resolution.
                bmp.SetResolution(dpi, dpi)
                result.Add(bmp)
            Next
        End Using
        Return result
    End Function

    Sub openxps(ByVal filename As String)
        Dim read As List(Of Bitmap)
        Try
            ' Pages are rendered at the resolution chosen for saving. Any failure, including WPF
            ' being absent, leaves the open file and its pages as they were.
            read = xpstobitmaps(filename, resolution())
        Catch ex As Exception
            MessageBox.Show("Cannot read " & filename & "." & vbCrLf & "XPS files are read with WPF, which is not available here. " & ex.Message, "Open XPS File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' xpsfile is set before loadpages because loadpages shows it in the status bar.
        xpsfile = filename
        loadpages(read)
    End Sub

    ''' <summary>Takes the pages of the open .xps file and shows the first.</summary>
    Sub loadpages(ByVal bitmaps As List(Of Bitmap))
        ' The list is kept, not copied. lastsavedfile is cleared so markup cannot open a file
        ' saved from earlier pages.
        pages = bitmaps
        lastsavedfile = ""
        ToolStripStatusLabelFilename.Text = xpsfile
        For Each item As ToolStripItem In New ToolStripItem() {SaveAsToolStripMenuItem, ToolStripButtonSaveFile, RenameToolStripMenuItem, EditToolStripMenuItem, ToolStripButtonMarkup, ToolStripLabelPages}
            item.Enabled = True
        Next
        For Each item As Control In New Control() {ButtonSave, ButtonMarkup, LabeMarkup, Label4}
            item.Enabled = True
        Next
        ' With an empty list, showpage(1) is out of range and changes nothing.
        showpage(1)
    End Sub

    Private Sub OpenXPSFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenXPSFileToolStripMenuItem.Click, ToolStripButtonOpenFile.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then openxps(OpenFileDialog1.FileName)
    End Sub

#End Region

#Region " Pages "

    Sub showpage(ByVal pagenr As Integer)
        ' Out-of-range numbers are ignored, which is why Previous on page 1, calling showpage(0),
        ' does nothing.
        If pagenr < 1 Or pagenr > pages.Count Then Exit Sub
        currentpage = pagenr
        PictureBox1.Image = pages(pagenr - 1)
        ToolStripLabelPages.Text = "Page " & pagenr & " of " & pages.Count
        ToolStripButtonFirstPage.Enabled = (pagenr > 1)
        ToolStripButtonPreviousPage.Enabled = (pagenr > 1)
        ToolStripButtonNextPage.Enabled = (pagenr < pages.Count)
        ToolStripButtonLastPage.Enabled = (pagenr < pages.Count)
        ToolStripButtonSelectPage.Enabled = (pages.Count > 1)
    End Sub

    Private Sub ToolStripButtonFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFirstPage.Click
        showpage(1)
    End Sub

    Private Sub ToolStripButtonPreviousPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPreviousPage.Click
        showpage(currentpage - 1)
    End Sub

    Private Sub ToolStripButtonNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonNextPage.Click
        showpage(currentpage + 1)
    End Sub

    Private Sub ToolStripButtonLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLastPage.Click
        showpage(pages.Count)
    End Sub

    Private Sub ToolStripButtonSelectPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSelectPage.Click
        Dim result As String = InputBox("Please enter page number between 1 and " & pages.Count & ".", "Page Number")
        ' InputBox returns "" when cancelled, which ends here without a message.
        If result = "" Then Exit Sub
        ' Val reads only the leading number: "2x" gives 2, "abc" gives 0 and is refused, and "2.6"
        ' passes the check and is rounded to page 3 when passed to showpage.
        If Val(result) < 1 Or Val(result) > pages.Count Then
            MessageBox.Show("Incorrect page number.", "Page Number", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            showpage(Val(result))
        End If
    End Sub

#End Region

#Region " Save "

    Function resolution() As Integer
        ' Val turns the combo text into a number, so "200" gives 200.
        Return Val(ComboBoxResolution.Text)
    End Function

    ''' <summary>
    ''' The pages listed in TextBoxColorExceptPages, such as "1,3-5"; after a message, Nothing for
    ''' an entry that is no page number or range.
    ''' </summary>
    Function exceptpages() As List(Of Integer)
        Dim result As New List(Of Integer)
        ' Empty entries are skipped, so "1,,3" is accepted and an empty field gives an empty list.
        For Each entry As String In TextBoxColorExceptPages.Text.Split(","c)
            If entry.Trim = "" Then Continue For
            ' One part gives a single page, because first and last parse the same text; two parts
            ' give a range, so "3-5" adds 3, 4 and 5.
            Dim bounds() As String = entry.Split("-"c)
            Dim first, last As Integer
            ' An entry is refused for more than one dash, a non-number on either side, a page
            ' below 1, or a range that runs backwards, as in "5-3" or "-3".
            If bounds.Length > 2 OrElse Not Integer.TryParse(bounds(0).Trim, first) OrElse Not Integer.TryParse(bounds(bounds.Length - 1).Trim, last) OrElse first < 1 OrElse last < first Then
                MessageBox.Show("""" & entry.Trim & """ is neither a page number nor a range such as 3-5.", "Special Pages Handling", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End If
            For n As Integer = first To last
                ' Duplicates such as "1,1" are kept; savefile only tests whether a page is in the
                ' list.
                result.Add(n)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Puts page pagenr into victor.vimage at the chosen resolution, in full colour or at the
    ''' chosen colour depth.
    ''' </summary>
    Sub pagetovimage(ByVal pagenr As Integer, ByVal fullcolor As Boolean)
        Dim dpi As Integer = resolution()
        Dim source As Bitmap = pages(pagenr - 1)
        ' The page is rescaled from its own dpi to the chosen one, so 400 pixels at 200 dpi saved
        ' at 100 dpi become 200 pixels.
        Dim w As Integer = CInt(source.Width * dpi / source.HorizontalResolution)
        Dim h As Integer = CInt(source.Height * dpi / source.VerticalResolution)
        Using page As New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(page)
                ' The white background shows through wherever the page is transparent.
                g.Clear(Color.White)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(source, 0, 0, w, h)
            End Using
            ' The data is copied one row at a time because the GDI+ stride and victor's buffwidth
            ' can both be wider than w * 3 bytes.
            Dim data As Imaging.BitmapData = page.LockBits(New Rectangle(0, 0, w, h), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
            victor.allocimage(victor.vimage, w, h, 24)
            ' Victor's rows run bottom-up.
            For y As Integer = 0 To h - 1
                victor.CopyData(victor.vimage.ibuff + (h - 1 - y) * victor.vimage.buffwidth, data.Scan0.ToInt64 + y * data.Stride, w * 3)
            Next
            page.UnlockBits(data)
        End Using
        victor.tiffsetxyresolution(dpi, dpi, 2)
        ' Special pages, and the colour setting, keep the 24-bit image; every other page first
        ' passes through the gray conversion below.
        If fullcolor Or ComboBoxColorDepth.SelectedIndex = 2 Then Exit Sub
        victor.allocimage(victor.vimage2, w, h, 8)
        victor.colortogray(victor.vimage, victor.vimage2)
        If ComboBoxColorDepth.SelectedIndex = 1 Then
            ' For gray output, vimage is reallocated at 8 bits and receives the gray copy, so
            ' savefile always finds the result in vimage.
            victor.allocimage(victor.vimage, w, h, 8)
            victor.copyimage(victor.vimage2, victor.vimage)
            Exit Sub
        End If
        victor.allocimage(victor.vimage3, w, h, 1)
        victor.convert8bitto1bit(1, victor.vimage2, victor.vimage3)
        ' For 1-bit output, the gray image is reduced into vimage3 and then copied back into
        ' vimage in the same way.
        victor.allocimage(victor.vimage, w, h, 1)
        victor.copyimage(victor.vimage3, victor.vimage)
    End Sub

    ''' <summary>
    ''' Writes pages first to last into filename, a TIFF (LZW) or, by its extension, a PDF (PDF/A
    ''' when checked). When the file exists, FormSave asks whether to append, overwrite or cancel.
    ''' </summary>
    Function savefile(ByVal filename As String, ByVal first As Integer, ByVal last As Integer) As Boolean
        ' The special-pages list is checked first, so a bad entry stops the save before any
        ' question is asked or anything is written.
        Dim except As List(Of Integer) = exceptpages()
        If except Is Nothing Then Return False
        If File.Exists(filename) Then
            Dim ask As New FormSave
            ask.Label1.Text = Path.GetFileName(filename) & " already exists."
            ' Tag starts as "" so that closing FormSave without a button counts as cancel, and
            ' savefile returns False.
            ask.Tag = ""
            ask.ShowDialog()
            If ask.Tag = "" Then Return False
            If ask.Tag = "Overwrite" Then File.Delete(filename)
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim document As PdfSharp.Pdf.PdfDocument = Nothing
        If Path.GetExtension(filename).ToLower = ".pdf" Then
            ' An existing PDF kept on Append is opened for changes, and the new pages go after its
            ' own.
            If File.Exists(filename) Then
                document = PdfSharp.Pdf.IO.PdfReader.Open(filename, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
            Else
                document = New PdfSharp.Pdf.PdfDocument
            End If
        End If
        For n As Integer = first To last
            pagetovimage(n, except.Contains(n))
            If document Is Nothing Then
                ' Each page is added to filename in turn, which is how a TIFF grows through the
                ' loop and on Append.
                victor.savetifpage(filename, victor.vimage, 81, 0)
            Else
                Dim stream As New MemoryStream
                ' The victor image reaches PdfSharp as a PNG through a memory stream.
                Using page As Image = Image.FromHbitmap(victor.vimage.hBitmap)
                    page.Save(stream, Imaging.ImageFormat.Png)
                End Using
                Dim pdfpage As PdfSharp.Pdf.PdfPage = document.AddPage()
                Dim picture As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromStream(stream)
                ' Page size in points is pixels × 72 / dpi, so 200 pixels at 100 dpi give 144
                ' points, which is two inches.
                pdfpage.Width = PdfSharp.Drawing.XUnit.FromPoint(picture.PixelWidth * 72.0 / resolution())
                pdfpage.Height = PdfSharp.Drawing.XUnit.FromPoint(picture.PixelHeight * 72.0 / resolution())
                Using gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfpage)
                    gfx.DrawImage(picture, 0, 0, pdfpage.Width.Point, pdfpage.Height.Point)
                End Using
            End If
        Next
        If Not document Is Nothing Then
            If CheckBoxPDFA.Checked Then document.SetPdfA()
            document.Save(filename)
            document.Dispose()
        End If
        Me.Cursor = Cursors.Default
        ' Markup later opens this file, and the status bar names it.
        lastsavedfile = filename
        ToolStripStatusSaveFilename.Text = filename
        Return True
    End Function

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click, ToolStripButtonSaveFile.Click, ButtonSave.Click
        ' The name has no extension, so the chosen filter adds .tif or .pdf.
        SaveFileDialog1.FileName = Path.GetFileNameWithoutExtension(xpsfile)
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then savefile(SaveFileDialog1.FileName, 1, pages.Count)
    End Sub

    ''' <summary>One file a page: name_1.tif, name_2.tif and so on.</summary>
    Private Sub SaveSerializedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSerializedToolStripMenuItem.Click
        If pages.Count = 0 Then Exit Sub
        SaveFileDialog1.FileName = Path.GetFileNameWithoutExtension(xpsfile)
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim name As String = SaveFileDialog1.FileName
        For n As Integer = 1 To pages.Count
            ' Each page goes through savefile on its own with first = last = n, so special pages
            ' still count by their page number in the document. Each existing part file is asked
            ' about separately, and the first cancel stops the rest.
            If Not savefile(Path.Combine(Path.GetDirectoryName(name), Path.GetFileNameWithoutExtension(name) & "_" & n & Path.GetExtension(name)), n, n) Then Exit Sub
        Next
    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        SaveFileDialog2.FileName = Path.GetFileName(xpsfile)
        ' The save dialog itself confirms replacing an existing file, so the copy is allowed to
        ' overwrite.
        If SaveFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then File.Copy(xpsfile, SaveFileDialog2.FileName, True)
    End Sub

    ''' <summary>Saves straight into default folder 1, 2 or 3, as the type last chosen in Save As.</summary>
    Private Sub DefaultFolder1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultFolder1ToolStripMenuItem.Click, DefaultFolder2ToolStripMenuItem.Click, DefaultFolder3ToolStripMenuItem.Click
        If pages.Count = 0 Then Exit Sub
        ' n is 0, 1 or 2 depending on which item raised the click, matching the index into
        ' defaultfolders.
        Dim n As Integer = Array.IndexOf(New Object() {DefaultFolder1ToolStripMenuItem, DefaultFolder2ToolStripMenuItem, DefaultFolder3ToolStripMenuItem}, sender)
        ' FilterIndex keeps the filter last picked in Save As; before any Save As it is 1, which
        ' gives .tif.
        Dim ext As String = If(SaveFileDialog1.FilterIndex = 2, ".pdf", ".tif")
        savefile(Path.Combine(defaultfolders(n), Path.GetFileNameWithoutExtension(xpsfile) & ext), 1, pages.Count)
    End Sub

#End Region

#Region " Setup, help, markup "

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click, ToolStripButtonSetup.Click
        Dim setup As New FormSetup
        setup.ShowDialog()
        ' The menu is rebuilt from the registry whichever button closed Setup.
        readsettings()
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click, ToolStripButtonHelp.Click
        Try
            ' Process.Start opens the PDF with the system's associated program, and Close releases
            ' only the Process object, not the viewer.
            Process.Start(Path.Combine(Application.StartupPath, "Help_xPrint.pdf")).Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim message As String = "Obvodor xPrint" & vbCrLf & "Version " & Application.ProductVersion
        message &= vbCrLf & vbCrLf & "Copyright 2008-2010 J Selrenix / Daldanor Inc.  All Rights Reserved."
        message &= vbCrLf & "Supplied AS IS without any warranties or liabilities."
        MessageBox.Show(message, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Opens the last saved TIFF in BelmeFen; without one, the pages are first saved to a temporary
    ''' TIFF with the compression and resolution selected.
    ''' </summary>
    Private Sub MarkupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkupToolStripMenuItem.Click, ToolStripButtonMarkup.Click, ButtonMarkup.Click
        If pages.Count = 0 Then Exit Sub
        ' When the last save is missing or is a PDF, a fresh TIFF is written; an existing .tif is
        ' reused without saving again.
        If Path.GetExtension(lastsavedfile).ToLower <> ".tif" Then
            Dim temp As String = Path.GetTempFileName()
            ' GetTempFileName creates an empty .tmp file, which is removed so its name can be
            ' reused with .tif. savefile then writes a new file without asking and sets
            ' lastsavedfile to it.
            File.Delete(temp)
            If Not savefile(Path.ChangeExtension(temp, ".tif"), 1, pages.Count) Then Exit Sub
        End If
        ' The path is quoted so that any spaces in it reach the program as one argument.
        Process.Start(Path.Combine(Application.StartupPath, "BelmeFen.exe"), """" & lastsavedfile & """")
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region

End Class
