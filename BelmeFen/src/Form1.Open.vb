Imports System.IO.Path

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Start "

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmMain = Me
        applicationname = "BelmeFen"
        reg = "BelmeFen"
        Me.Text = applicationname
        drawcolor = LabelDrawColor.BackColor
        fillcolor = LabelFillColor.BackColor
        highlightcolor = LabelHighlightColor.BackColor
        ComboBoxThickness.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "8", "10"})
        ComboBoxThickness.SelectedIndex = 1
        stamp_defaults = "APPROVED;REJECTED;CONFIDENTIAL;DRAFT;RECEIVED [D];COPY"
        laststamp = 0
        TransparencyStamps = 0
        textinsertsize = 12
        almostwhite = Color.FromArgb(254, 254, 254)
        scaling = 1
        temp_pagefolder = GetTempPath()

        ' The licence code kept by Register is checked at every start; without one the program
        ' runs as the demo.
        licensecode = ""
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\" & reg)
        If Not key Is Nothing Then
            licensecode = key.GetValue("Lic", "")
            key.Close()
        End If
        If licensecode = "" Then demoversion = True Else checklicense()

        ' A file that cannot be opened leaves the start page shown.
        startpage()
        If My.Application.CommandLineArgs.Count > 0 Then openfile(My.Application.CommandLineArgs(0))
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The window may have moved, and the crop and drawing tools work in screen points.
        point2screen = PictureBox1.PointToScreen(Point.Empty)
    End Sub

    ''' <summary>The blank page shown before any file is open.</summary>
    Sub startpage()
        sourcefile = "Startpage"
        asTIFF = False
        nrpagessource = 1
        currentpage = 1
        clearobjects()
        Dim page As New Bitmap(850, 1100, Imaging.PixelFormat.Format24bppRgb)
        page.SetResolution(100, 100)
        Using g As Graphics = Graphics.FromImage(page)
            g.Clear(Color.White)
        End Using
        If Not ip Is Nothing Then ip.Dispose()
        ip = page
        originalbits = 24
        showpage()
    End Sub

#End Region

#Region " Open "

    Private Sub OpenFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileToolStripMenuItem.Click, OpenToolStripButton.Click
        If draw = "path" Then completepath2("")
        OpenFileDialog1.Filter = "Image Files (*.tif;*.tiff;*.gif;*.png;*.jpg;*.jpeg;*.bmp)|*.tif;*.tiff;*.gif;*.png;*.jpg;*.jpeg;*.bmp|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then openfile(OpenFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' Opens a TIFF (all its pages) or a GIF, PNG, JPEG or BMP file and shows page 1. Edited pages
    ''' of the file opened before are left behind with their temp_pagefile.
    ''' </summary>
    Sub openfile(ByVal filename As String)
        Try
            Dim newimage As Bitmap = Bitmap.FromFile(filename)
            If Not sourceimage Is Nothing Then sourceimage.Dispose()
            sourceimage = newimage
            sourcefile = filename
            Dim ext As String = GetExtension(filename).ToLower
            asTIFF = (ext = ".tif" Or ext = ".tiff")
            If asTIFF Then
                nrpagessource = sourceimage.GetFrameCount(Imaging.FrameDimension.Page)
            Else
                nrpagessource = 1
            End If
            temp_pagefile = Combine(temp_pagefolder, "belmefen" & Guid.NewGuid.ToString("N"))
            lastsavedfile = ""
            openpage(1)
            Me.Text = applicationname & " - " & GetFileName(filename)
            ToolStripStatusLabel1.Text = filename
            SaveFileToolStripMenuItem.Enabled = True
            SaveCurrentPageOnlyAsToolStripMenuItem.Enabled = True
            SaveToolStripButton.Enabled = True
            RestoreCurrentPageToolStripMenuItem.Enabled = False
            ToolStripLabel.Visible = (nrpagessource > 1)
        Catch ex As Exception
            MessageBox.Show("Cannot open " & filename & ". " & ex.Message, "Open File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows page pagenr: its edited copy when there is one, else the page of the source. The
    ''' objects of the page shown before are dropped.
    ''' </summary>
    Sub openpage(ByVal pagenr As Integer)
        If pagenr < 1 Or pagenr > nrpagessource Or sourcefile = "Startpage" Then Exit Sub
        clearobjects()
        currentpage = pagenr
        Dim page As Image
        Dim hres, vres As Single
        Dim pagefile As String = temp_pagefile & "_" & pagenr.ToString & ".bmp"
        Dim bmpfile As String = pagefile
        If IO.File.Exists(pagefile) Then
            ' Read through a stream so that the file stays free for savepagesub to write again.
            page = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(pagefile)))
        Else
            If asTIFF Then sourceimage.SelectActiveFrame(Imaging.FrameDimension.Page, pagenr - 1)
            page = sourceimage
            hres = page.HorizontalResolution
            vres = page.VerticalResolution
            originalbits = Image.GetPixelFormatSize(page.PixelFormat)
            ' libgdiplus decodes 1-bit TIFF pages as 24-bit, so the bit count is read from the TIFF.
            If asTIFF Then
                Dim DocProp As victor.TiffData
                victor.tiffinfopagebyindex(sourcefile, DocProp, pagenr - 1)
                originalbits = DocProp.vbitcount
            End If
            bmpfile = sourcefile
        End If
        ' libgdiplus reads no resolution from a BMP, so it is taken from the file's header, with
        ' the bit count.
        If GetExtension(bmpfile).ToLower = ".bmp" Then
            Dim prop As victor.BITMAPINFOHEADER
            victor.bmpinfo(bmpfile, prop)
            hres = prop.biXPelsPerMeter / 39.366667
            vres = prop.biYPelsPerMeter / 39.366667
            originalbits = prop.biBitCount
        End If
        ' ip is kept at 24 bits so that objects can be drawn on it; savepagesub brings it back
        ' to originalbits.
        Dim newpage As New Bitmap(page.Width, page.Height, Imaging.PixelFormat.Format24bppRgb)
        newpage.SetResolution(hres, vres)
        Using g As Graphics = Graphics.FromImage(newpage)
            g.Clear(Color.White)
            g.DrawImage(page, 0, 0, page.Width, page.Height)
        End Using
        If Not page Is sourceimage Then page.Dispose()
        If Not ip Is Nothing Then ip.Dispose()
        ip = newpage
        showpage()
    End Sub

    ''' <summary>Saves an edited page as BMP with its resolution, which libgdiplus leaves out.</summary>
    Sub savebmp(ByVal bmp As Bitmap, ByVal filename As String)
        bmp.Save(filename, Imaging.ImageFormat.Bmp)
        Using file As New IO.FileStream(filename, IO.FileMode.Open)
            file.Seek(38, IO.SeekOrigin.Begin)
            Dim writer As New IO.BinaryWriter(file)
            writer.Write(CInt(bmp.HorizontalResolution * 39.366667))
            writer.Write(CInt(bmp.VerticalResolution * 39.366667))
        End Using
    End Sub

    ''' <summary>Drops every object of the page shown.</summary>
    Sub clearobjects()
        For n As Integer = 0 To highestpicture
            If Not pict(n) Is Nothing Then
                PictureBox1.Controls.Remove(pict(n))
                pict(n).Dispose()
                pict(n) = Nothing
            End If
            bmp_insert(n) = Nothing
            For c As Integer = 0 To 7
                wininfo(n, c) = Nothing
            Next
        Next
        currentpict = -1
        previouspict = -1
        highestpicture = -1
        layer = 0
        ButtonRotate.Enabled = False
        ButtonTransparency.Enabled = False
        ButtonDelete.Enabled = False
        ButtonSendtoBack.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows ip at 100 pixels per inch and sets the page buttons. The copy shown has an alpha
    ''' channel: under Mono a 24-bit image stops being drawn once a see-through object is on it.
    ''' </summary>
    Sub showpage()
        Dim shown As New Bitmap(CInt(ip.Width * 100 / ip.HorizontalResolution), CInt(ip.Height * 100 / ip.VerticalResolution), Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(shown)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(ip, 0, 0, shown.Width, shown.Height)
        End Using
        If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = shown
        point2screen = PictureBox1.PointToScreen(Point.Empty)
        ToolStripButtonPageFirst.Enabled = (currentpage > 1)
        ToolStripButtonPagePrevious.Enabled = (currentpage > 1)
        ToolStripButtonPageNext.Enabled = (currentpage < nrpagessource)
        ToolStripButtonPageLast.Enabled = (currentpage < nrpagessource)
        ToolStripButtonPageOther.Enabled = (nrpagessource > 1)
        ToolStripStatusLabel3.Text = "Page " & currentpage & " of " & nrpagessource
        savedpage = True
        PictureBox1.Refresh()
    End Sub

#End Region

#Region " Save and restore "

    Private Sub SaveFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFileToolStripMenuItem.Click
        savefilesub(1, nrpagessource)
    End Sub

    Private Sub SaveCurrentPageOnlyAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCurrentPageOnlyAsToolStripMenuItem.Click
        savefilesub(currentpage, currentpage)
    End Sub

    Private Sub RestoreCurrentPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreCurrentPageToolStripMenuItem.Click
        restorepage()
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        HelpToolStripButton_Click(sender, e)
    End Sub

    ''' <summary>Writes one PDF page per page of tifffile, at its size and resolution.</summary>
    Sub pdfconversion(ByVal tifffile As String, ByVal pdffile As String)
        Dim pages, first, xres, yres, unit As Integer
        Dim info As victor.TiffData
        victor.tiffgetpageinfo(tifffile, pages, first, 1)
        Using document As New PdfSharp.Pdf.PdfDocument
            For n As Integer = 0 To pages - 1
                victor.tiffinfopagebyindex(tifffile, info, n)
                victor.tiffgetxyresolutionpagebyindex(tifffile, xres, yres, unit, n)
                victor.allocimage(victor.vimage, info.width, info.length, info.vbitcount)
                victor.loadtifpagebyindex(tifffile, victor.vimage, n)
                Dim stream As New IO.MemoryStream
                Using page As Image = Image.FromHbitmap(victor.vimage.hBitmap)
                    page.Save(stream, Imaging.ImageFormat.Png)
                End Using
                victor.freeimage(victor.vimage)
                Dim pdfpage As PdfSharp.Pdf.PdfPage = document.AddPage()
                pdfpage.Width = PdfSharp.Drawing.XUnit.FromPoint(info.width * 72.0 / xres)
                pdfpage.Height = PdfSharp.Drawing.XUnit.FromPoint(info.length * 72.0 / yres)
                Using gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfpage)
                    gfx.DrawImage(PdfSharp.Drawing.XImage.FromStream(stream), 0, 0, pdfpage.Width.Point, pdfpage.Height.Point)
                End Using
            Next
            document.Save(pdffile)
        End Using
    End Sub

    ''' <summary>Copies count bytes of a locked bitmap into a Victor image buffer.</summary>
    Sub CopyBitmaptoVicImage(ByVal dest As Long, ByVal src As IntPtr, ByVal count As Integer)
        victor.CopyData(dest, src.ToInt64, count)
    End Sub

#End Region

End Class
