' Exports a range of pages from the open document to a file the user picks. savefilesub stores the
' current page through savepagesub if it is unsaved. It then repeats the save dialog until the
' extension agrees with the chosen filter and writes each page into a temporary path. TIFF and PDF
' targets go page by page through the shared victor buffers and savetifpage, while GIF, PNG, JPEG
' and BMP go through GDI+. The temp file is then handed to pdfconversion or copied over the
' target, unless a branch already wrote the target itself. create_vimage fills victor.vimage from
' a GDI+ bitmap for the TIFF route.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '---------------------------------
    '-------------------------------
    Sub savefilesub(ByVal frompage As Integer, ByVal topage As Integer)
        Dim filter, filename, pth, temp_file, ext, savetype, pagefile, curpagefile As String
        Dim TIFcreate, errorcode, i, pagenr, w, h, bitcount As Integer
        Dim compressiontype, ly, xres, yres As Integer
        Dim DocProp As victor.TiffData
        Dim prop As victor.BITMAPINFOHEADER
        Dim oktosave, savedtofilename As Boolean
        ' A visible overlay picture for the current page is hidden and PictureBox1 repainted
        ' before the save starts.
        If (currentpict >= 0) Then
            If pict(currentpict).Visible = True Then
                PictureBox1.Refresh() : pict(currentpict).Visible = False
            End If
        End If
        ' DoEvents lets the hide and repaint take effect before any dialog or long work begins.
        Application.DoEvents()

        '--------------
        If savedpage = False Then
            ' Unsaved edits are stored only when the current page lies inside the exported range,
            ' because the page loop reads each page from its temp bitmap whenever one exists.
            If (currentpage >= frompage And currentpage <= topage) Then
                savepagesub()
                Application.DoEvents()
            End If
        End If

        ' savedtofilename records whether a GDI+ branch wrote the target file directly; at the end
        ' it decides whether the temp file is copied over the target.
        savedtofilename = False
        '-------------------------------------------------
        If frompage = topage Then
            ' A single page may also go out as GIF, PNG, JPEG or BMP, which are filter indices 6
            ' to 9; a range offers only indices 1 to 5: all files, the two TIFF entries and the
            ' two PDF entries.
            filter = "All Files (*.*)|*.*|TIFF File (Color/Mono) (*.tif)|*.tif|TIFF File (Monochrome) (*.tif)|*.tif|PDF File (Color/Mono)(*.pdf)|*.pdf|PDF File (Monochrome)(*.pdf)|*.pdf| GIF FILE (*.gif)|*.gif|PNG File (*.png)|*.png|JPEG File (*.jpg)|*.jpg|Bitmap File (*.bmp)|*.bmp"
        Else
            filter = "All Files (*.*)|*.*|TIFF File (Color/Mono) (*.tif)|*.tif|TIFF File (Monochrome) (*.tif)|*.tif|PDF File (Color/Mono)(*.pdf)|*.pdf|PDF File (Monochrome)(*.pdf)|*.pdf"
        End If
        SaveFileDialog1.Filter = filter
        SaveFileDialog1.AddExtension = True
        ' The dialog's own overwrite prompt is off; the code asks further down, and skips the
        ' question when the whole document is saved again to the file it last saved.
        SaveFileDialog1.OverwritePrompt = False

        ' FilterIndex still holds the previous choice at this point. After a PDF export no name is
        ' proposed, nor for a source whose file name starts with "tmp" or for a partial range of a
        ' multi-page source; otherwise the source path is offered.
        If SaveFileDialog1.FilterIndex = 4 Or SaveFileDialog1.FilterIndex = 5 Then
            SaveFileDialog1.FileName = ""
        Else
            If System.IO.Path.GetFileName(sourcefile).StartsWith("tmp") = True Then
                SaveFileDialog1.FileName = ""
            Else
                If nrpagessource = 1 Then
                    SaveFileDialog1.FileName = sourcefile
                Else
                    If nrpagessource > 1 Then
                        ' For example, pages 2 to 5 of a 5-page source count 4 pages, not 5, so
                        ' the name is left empty.
                        If topage - frompage + 1 = nrpagessource Then
                            SaveFileDialog1.FileName = sourcefile
                        Else
                            SaveFileDialog1.FileName = ""
                        End If
                    End If
                End If
            End If
        End If
        ' The dialog repeats until the extension fits the filter: .pdf needs index 1, 4 or 5, and
        ' .tif needs 1, 2 or 3; any other extension passes without a check. Cancel leaves the
        ' method before anything is written.
        Do
            oktosave = True
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                filename = SaveFileDialog1.FileName
            Else
                Exit Sub
            End If
            ' i keeps the chosen filter index for the rest of the method, and every format
            ' decision below reads it together with ext.
            i = SaveFileDialog1.FilterIndex
            ext = System.IO.Path.GetExtension(filename).ToLower
            If oktosave = True Then
                If ext = ".pdf" Then
                    If i = 4 Or i = 5 Or i = 1 Then
                        oktosave = True
                    Else
                        MessageBox.Show("File extension is inconsistent with the selected filte type.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        oktosave = False
                    End If
                End If
                If ext = ".tif" Then
                    If i < 4 Then
                        oktosave = True
                    Else
                        MessageBox.Show("File extension is inconsistent with the selected filte type.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        oktosave = False
                    End If
                End If
                If oktosave = True Then Exit Do
            End If
        Loop
        ' filecreated turns false only when the full document goes again to lastsavedfile; in that
        ' case the overwrite question below is not asked.
        Dim filecreated As Boolean = True
        If frompage = 1 And topage = nrpagessource Then
            If lastsavedfile = filename Then
                filecreated = False
            End If
        End If
        '-----------------------------
        If System.IO.File.Exists(filename) Then

            If filecreated = True Then
                If MessageBox.Show(filename & " file already exists.  OK to overwrite the file?", "Overwrite File", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

        End If

        '-------------
        temp_file = System.IO.Path.GetTempFileName()
        ' GetTempFileName creates an empty file; it is deleted so pth starts with no file, while
        ' its name serves as the staging target for every page.
        If System.IO.File.Exists(temp_file) Then
            System.IO.File.Delete(temp_file)
        End If
        pth = temp_file
        '--------------
        ToolStripProgressBar1.Maximum = nrpagessource : ToolStripProgressBar1.Visible = True
        ' savetype picks the writer. Index 2 with .tif gives TIFFPDF, and so does index 4 with
        ' .png, which later goes to pdfconversion. Index 2 with .gif gives OTHER, and index 1 with
        ' an unknown extension such as .xyz gives OTHER and ends up as a GDI+ TIFF.
        savetype = ""
        If i = 2 Or i = 3 Or i = 4 Or i = 5 Then
            If ext = ".gif" Or ext = ".png" Or ext = ".jpg" Or ext = ".bmp" Then
                savetype = "OTHER"
            Else
                savetype = "TIFFPDF"
            End If
        Else
            If i > 5 Then
                savetype = "OTHER"
            Else
                If i = 1 Then
                    If ext = ".tif" Or ext = ".pdf" Then
                        savetype = "TIFFPDF"
                    Else
                        savetype = "OTHER"
                    End If
                End If
            End If
        End If
        ' Everything up to the end of the page loop runs in one Try; an exception not caught
        ' deeper shows a generic error, and the resets, buffer frees and final copy after it still
        ' run.
        Me.Cursor = Cursors.WaitCursor : PictureBox1.Cursor = Cursors.WaitCursor
        Try

            ' pagenr is 1-based; the victor TIFF calls and the TIFFJPEGcompression array use
            ' pagenr - 1.
            For pagenr = frompage To topage
                ToolStripProgressBar1.Value = pagenr
                ' vimage is freed at the start of every page so the previous page's buffer is
                ' never carried into the next allocation.
                If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)

                ' Edited pages live as temp bitmaps named from temp_pagefile, an underscore and
                ' the page number, e.g. page 3 reads temp_pagefile & "_3.bmp". When that file
                ' exists it takes precedence over the source.
                pagefile = temp_pagefile & "_" & pagenr.ToString & ".bmp"
                If savetype = "TIFFPDF" Then
                    If System.IO.File.Exists(pagefile) Then
                        Try
                            If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                            ' bmpinfo's header sizes the buffer before loadbmp fills it, so the
                            ' width, height and depth of the page come from the temp file itself.
                            errorcode = victor.bmpinfo(pagefile, prop)
                            errorcode = victor.allocimage(victor.vimage, prop.biWidth, prop.biHeight, prop.biBitCount)
                            errorcode = victor.loadbmp(pagefile, victor.vimage)
                            bitcount = prop.biBitCount
                            ' The header holds pixels per meter; dividing by 39.366667 and
                            ' rounding on assignment to an Integer turns, for example, 11811 into
                            ' 300. These values reach tiffsetxyresolution before the page is
                            ' written.
                            xres = prop.biXPelsPerMeter / 39.366667
                            yres = prop.biYPelsPerMeter / 39.366667
                            w = prop.biWidth : h = prop.biHeight
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
                            MessageBox.Show("Cannot save page " & pagenr & ".", "Error***", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                    Else

                        ' Pages without a temp bitmap come from the source: with asTIFF the page
                        ' is read by its zero-based index straight from sourcefile; otherwise the
                        ' bitmap in ip is converted by create_vimage.
                        If asTIFF = True Then
                            errorcode = victor.tiffinfopagebyindex(sourcefile, DocProp, (pagenr - 1))
                            w = DocProp.width : h = DocProp.length : bitcount = DocProp.vbitcount
                            victor.tiffgetxyresolutionpagebyindex(sourcefile, xres, yres, compressiontype, (pagenr - 1))
                            errorcode = victor.tiffgetpageinfo(sourcefile, nrpagessource, ly, 1)

                            errorcode = victor.allocimage(victor.vimage, w, h, bitcount)
                            errorcode = victor.loadtifpagebyindex(sourcefile, victor.vimage, (pagenr - 1))
                            ' The flag is kept per page, zero-based, and later chooses between the
                            ' two create codes for multi-bit pages; a comp value of 7 sets it.
                            If DocProp.comp = 7 Then TIFFJPEGcompression((pagenr - 1)) = True Else TIFFJPEGcompression((pagenr - 1)) = False
                            Application.DoEvents()
                        Else
                            Try
                                ' create_vimage catches its own errors, shows a message and
                                ' returns -1, so this empty Catch only covers reading ip's size,
                                ' format and resolution.
                                create_vimage(ip)
                                ' The page's size and depth, which the reduction to 1 bit below reads.
                                w = ip.Width : h = ip.Height : bitcount = Image.GetPixelFormatSize(ip.PixelFormat)
                                xres = ip.HorizontalResolution : yres = ip.VerticalResolution
                                victor.tiffsetxyresolution(xres, yres, 2)
                            Catch ex As Exception

                            End Try
                        End If
                    End If


                    ' Monochrome indices 3 and 5 reduce the page to 1 bit. A 1-bit page stays as
                    ' it is; 8 bit goes to 1 bit through vimage2, and 24 or 32 bit goes first to
                    ' an 8-bit palette in vimage2, then to 1 bit in vimage3. The result is copied
                    ' back into a fresh 1-bit vimage because savetifpage reads only vimage. Other
                    ' depths stay unconverted, and bitcount keeps the original depth.
                    If i = 3 Or i = 5 Then
                        If bitcount = 1 Then
                        Else
                            If bitcount = 8 Then
                                If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)
                                errorcode = victor.allocimage(victor.vimage2, w, h, 1)
                                errorcode = victor.convert8bitto1bit(1, victor.vimage, victor.vimage2)
                                If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                errorcode = victor.allocimage(victor.vimage, w, h, 1)
                                errorcode = victor.copyimage(victor.vimage2, victor.vimage)
                            Else
                                If bitcount = 24 Or bitcount = 32 Then
                                    If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)
                                    errorcode = victor.allocimage(victor.vimage2, w, h, 8)

                                    errorcode = victor.convertrgbtopal(235, victor.vimage, victor.vimage2)

                                    If victor.vimage3.buffwidth <> 0 Then victor.freeimage(victor.vimage3)
                                    errorcode = victor.allocimage(victor.vimage3, w, h, 1)
                                    errorcode = victor.convert8bitto1bit(1, victor.vimage2, victor.vimage3)
                                    If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                    errorcode = victor.allocimage(victor.vimage, w, h, 1)
                                    errorcode = victor.copyimage(victor.vimage3, victor.vimage)

                                End If
                            End If
                        End If
                    End If

                    ' The resolution is set again right before each write, whether the page came
                    ' from a temp bitmap, the source TIFF or ip.
                    victor.tiffsetxyresolution(xres, yres, 2)


                    ' The create code follows the page: monochrome filters and any 1-bit page use
                    ' 84; other pages use 87 when the flag set above is on and 81 otherwise. For
                    ' example, a 24-bit page under index 2 with the flag off gets 81.
                    If i = 3 Or i = 5 Then
                        TIFcreate = 84
                    Else
                        If bitcount = 1 Then
                            TIFcreate = 84

                        Else
                            If TIFFJPEGcompression(pagenr - 1) = True Then
                                TIFcreate = 87

                            Else
                                TIFcreate = 81
                            End If
                        End If
                    End If
                    Try
                        Application.DoEvents()
                        ' Every page goes to the same temp path pth. A non-zero return or an
                        ' exception stops the whole save with a message, before the target file
                        ' has been touched.
                        errorcode = victor.savetifpage(pth, victor.vimage, TIFcreate, 0)
                        If errorcode <> 0 Then
                            Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
                            MessageBox.Show("Cannot save page " & pagenr & ".", "Error***", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Catch exc As Exception
                        Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
                        MessageBox.Show("Cannot save page " & pagenr & ".", "Error***", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                Else
                    '=========================================================
                    Dim img As Bitmap = Nothing
                    ' The GDI+ route gives sourceimage the resolution of ip; the branches below
                    ' save sourceimage whenever no temp page bitmap exists.
                    xres = ip.HorizontalResolution : yres = ip.VerticalResolution
                    sourceimage.SetResolution(xres, yres)
                    '==============================================================
                    Try
                        ' Each format is matched by filter index or by extension, so index 1 with
                        ' .gif also lands here. In each one, an edited page's temp bitmap is
                        ' written to pth, while an unedited page saves sourceimage straight to
                        ' filename and sets savedtofilename so the final copy is skipped.
                        If i = 6 Or ext = ".gif" Then
                            If System.IO.File.Exists(pagefile) Then
                                img = Bitmap.FromFile(pagefile)
                                bitcount = Image.GetPixelFormatSize(img.PixelFormat)
                                ' 24- and 32-bit images are turned into an 8-bit palette with
                                ' victor before savegif; other depths go straight to GDI+ as GIF.
                                If bitcount = 24 Or bitcount = 32 Then
                                    Try
                                        If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                        If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)
                                        errorcode = victor.allocimage(victor.vimage, img.Width, img.Height, 24)
                                        Dim rect = New System.Drawing.Rectangle(0, 0, img.Width, img.Height)
                                        Dim raw As System.Drawing.Imaging.BitmapData = img.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format24bppRgb)

                                        ' The byte count is the row length padded to 4 bytes,
                                        ' as in both buffers, times the height (for example, 101
                                        ' x 50 gives 15200). raw.Scan0 points into the locked
                                        ' bits, so the unlock waits until the GIF has been written.
                                        CopyBitmaptoVicImage(victor.vimage.ibuff, raw.Scan0, raw.Stride * img.Height)

                                        ' Unlike create_vimage, which reverses the rows as it
                                        ' copies, this copy keeps the bitmap's top-down row order,
                                        ' and the mirror and rotation that follow are what change
                                        ' the orientation before savegif.
                                        errorcode = victor.allocimage(victor.vimage2, img.Width, img.Height, 8)
                                        errorcode = victor.convertrgbtopal(256, victor.vimage, victor.vimage2)
                                        errorcode = victor.mirrorimage(victor.vimage2, victor.vimage2)
                                        errorcode = victor.rotate(180, victor.vimage2, victor.vimage2)
                                        errorcode = victor.savegif(pth, victor.vimage2)
                                        img.UnlockBits(raw)
                                        If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                        If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)

                                    Catch exc As Exception
                                        ' An error here is reported without stopping the loop, and
                                        ' the wait cursor is put back for the remaining pages.
                                        PictureBox1.Cursor = Cursors.Default
                                        MessageBox.Show(exc.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        PictureBox1.Cursor = Cursors.WaitCursor
                                    End Try
                                Else
                                    img.Dispose()
                                    img = Bitmap.FromFile(pagefile)
                                    img.Save(pth, Imaging.ImageFormat.Gif)
                                End If
                            Else
                                ' Without a temp page the same 24/32-bit route runs on
                                ' sourceimage, which stays locked through the conversion; lower
                                ' depths save sourceimage as GIF directly to filename.
                                bitcount = Image.GetPixelFormatSize(sourceimage.PixelFormat)
                                If bitcount = 24 Or bitcount = 32 Then
                                    Try
                                        If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                        If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)
                                        errorcode = victor.allocimage(victor.vimage, sourceimage.Width, sourceimage.Height, 24)
                                        Dim rect = New System.Drawing.Rectangle(0, 0, sourceimage.Width, sourceimage.Height)
                                        Dim raw As System.Drawing.Imaging.BitmapData = sourceimage.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format24bppRgb)
                                        Application.DoEvents()
                                        CopyBitmaptoVicImage(victor.vimage.ibuff, raw.Scan0, raw.Stride * sourceimage.Height)

                                        errorcode = victor.allocimage(victor.vimage2, sourceimage.Width, sourceimage.Height, 8)
                                        errorcode = victor.convertrgbtopal(256, victor.vimage, victor.vimage2)
                                        errorcode = victor.mirrorimage(victor.vimage2, victor.vimage2)
                                        errorcode = victor.rotate(180, victor.vimage2, victor.vimage2)
                                        errorcode = victor.savegif(pth, victor.vimage2)
                                        sourceimage.UnlockBits(raw)
                                        If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
                                        If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)

                                    Catch exc As Exception
                                        PictureBox1.Cursor = Cursors.Default
                                        MessageBox.Show(exc.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        PictureBox1.Cursor = Cursors.WaitCursor
                                    End Try
                                Else
                                    Try
                                        sourceimage.Save(filename, Imaging.ImageFormat.Gif)
                                    Catch ee As Exception
                                        MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try
                                    ' The flag is set after the attempt whether it succeeded or
                                    ' not, so the final copy from pth never replaces the target in
                                    ' this case.
                                    savedtofilename = True

                                End If
                            End If
                        Else
                            If i = 7 Or ext = ".png" Then
                                If System.IO.File.Exists(pagefile) Then
                                    img = Bitmap.FromFile(pagefile)
                                    img.Save(pth, Imaging.ImageFormat.Png)
                                Else
                                    Try
                                        sourceimage.Save(filename, Imaging.ImageFormat.Png)

                                    Catch ee As Exception
                                        MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try
                                    savedtofilename = True
                                End If

                            Else
                                If i = 8 Or ext = ".jpg" Then
                                    If System.IO.File.Exists(pagefile) Then
                                        img = Bitmap.FromFile(pagefile)
                                        img.Save(pth, Imaging.ImageFormat.Jpeg)
                                    Else
                                        Try
                                            sourceimage.Save(filename, Imaging.ImageFormat.Jpeg)
                                        Catch ee As Exception
                                            MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                        savedtofilename = True
                                    End If
                                Else
                                    If i = 9 Or ext = ".bmp" Then
                                        If System.IO.File.Exists(pagefile) Then
                                            img = Bitmap.FromFile(pagefile)
                                            img.Save(pth, Imaging.ImageFormat.Bmp)
                                        Else
                                            Try
                                                sourceimage.Save(filename, Imaging.ImageFormat.Bmp)
                                            Catch ee As Exception
                                                MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End Try
                                            savedtofilename = True
                                        End If
                                    Else
                                        ' Anything not matched above, such as index 1 with an
                                        ' unknown extension, is written as a GDI+ TIFF.
                                        If System.IO.File.Exists(pagefile) Then
                                            img = Bitmap.FromFile(pagefile)
                                            img.Save(pth, Imaging.ImageFormat.Tiff)
                                        Else
                                            Try
                                                sourceimage.Save(filename, Imaging.ImageFormat.Tiff)
                                            Catch ee As Exception
                                                MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End Try

                                            savedtofilename = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ee As Exception
                        Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
                        MessageBox.Show("Cannot save file.", "Save File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    ' img comes from Bitmap.FromFile, which keeps the temp page file open until
                    ' the bitmap is disposed, so it is released after every page.
                    If img IsNot Nothing Then
                        img.Dispose() : img = Nothing
                    End If
                End If
            Next pagenr

            ToolStripStatusLabel1.Text = filename
            ' Remembering the name only after a full-range save is what lets the next full save to
            ' that name skip the overwrite question; a partial range clears it, so a later full
            ' save to the same name asks again.
            If frompage = 1 And topage = nrpagessource Then
                lastsavedfile = filename
            Else
                lastsavedfile = ""
            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
            MessageBox.Show("Error saving file.", "Error**", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default : PictureBox1.Cursor = Cursors.Default
        ToolStripProgressBar1.Visible = False

        ' These resets run after an error caught by the outer Try as well, because they follow it.
        Array.Clear(bmp_insert, 0, 999)
        savedfile = True
        savedpage = True
        Application.DoEvents()
        ' All three victor buffers are freed here because a branch may leave any of them
        ' allocated, e.g. vimage3 from the 24-bit monochrome reduction.
        If victor.vimage.buffwidth <> 0 Then victor.freeimage(victor.vimage)
        If victor.vimage2.buffwidth <> 0 Then victor.freeimage(victor.vimage2)
        If victor.vimage3.buffwidth <> 0 Then victor.freeimage(victor.vimage3)
        ' PDF output is built from the finished temp TIFF by pdfconversion, with pth as input and
        ' filename as the target; the temp file is deleted afterwards, since pth and temp_file are
        ' the same path. Index 4 or 5 with a non-.pdf extension also takes this route.
        If savetype = "TIFFPDF" And (i = 4 Or i = 5 Or ext = ".pdf") Then
            pdfconversion(pth, filename)
            ToolStripStatusLabel1.Text = filename
            Application.DoEvents()
            System.IO.File.Delete(temp_file)
        Else
            ' Every other result is moved into place by copying pth over filename, unless a branch
            ' already wrote filename directly.
            If savedtofilename = False Then
                Try
                    If System.IO.File.Exists(filename) Then
                        Try
                            System.IO.File.Delete(filename)
                        Catch ex As Exception
                            ' If the first delete fails, sourceimage is disposed and the delete is
                            ' retried, which covers the case where that image holds the target
                            ' open; sourceimage is Nothing afterwards for any later code.
                            sourceimage.Dispose()
                            sourceimage = Nothing
                            System.IO.File.Delete(filename)
                        End Try

                    End If
                    Application.DoEvents()
                    ' File.Copy without the overwrite argument fails if the target exists, which
                    ' is why the delete comes first.
                    System.IO.File.Copy(pth, filename)
                    System.IO.File.Delete(pth)
                Catch ee As Exception
                    MessageBox.Show("Error, could not save the file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        End If
        Me.Cursor = Cursors.Default
        savedfile = True
        Me.Refresh()
        ' After the refresh the current page is reopened through openpage, but only when its temp
        ' bitmap exists.
        curpagefile = temp_pagefile & "_" & currentpage.ToString & ".bmp"
        If System.IO.File.Exists(curpagefile) Then
            openpage(currentpage)
        End If

    End Sub


    ''' <summary>
    ''' Copies bmp into victor.vimage and frees any previous vimage. 1-bit and 8-bit images keep
    ''' their depth; every other format is locked as 24-bit RGB. Rows are written in reverse order.
    ''' Returns 0, or -1 after an exception, which shows a message.
    ''' </summary>
    Function create_vimage(ByVal bmp As Bitmap) As Integer
        Dim bmpdata As System.Drawing.Imaging.BitmapData
        Dim v_y, w, h, v_stride, errorcode As Integer
        Dim i_y, loc1, loc2, v_head As Long
        Dim bmp_rect As System.Drawing.Rectangle

        w = bmp.Width : h = bmp.Height

        bmp_rect = New Rectangle(0, 0, w, h)
        Try
            ' Each branch locks the bitmap, allocates vimage at the matching depth and copies one
            ' row at a time, because the source Stride and vimage.buffwidth are separate row
            ' pitches and only each row's pixel bytes are copied.
            If bmp.PixelFormat = Drawing.Imaging.PixelFormat.Format1bppIndexed Then
                ' Lock the bitmap's bits.  
                bmpdata = bmp.LockBits(bmp_rect, System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format1bppIndexed)
                ' Get the address of the first line.
                loc1 = bmpdata.Scan0.ToInt64()
                ' Allocate the vimage
                victor.freeimage(victor.vimage)
                errorcode = victor.allocimage(victor.vimage, w, h, 1)

                v_stride = bmpdata.Stride


                v_head = victor.vimage.ibuff

                For v_y = 0 To (h - 1)
                    loc2 = v_y * v_stride
                    ' Source row v_y lands at row h - v_y - 1 of vimage; with h = 3, row 0 goes to
                    ' row 2 and row 2 to row 0.
                    i_y = (h - v_y - 1) * victor.vimage.buffwidth
                    ' Each 1-bit row copies width / 8 bytes rounded up, for example 216 bytes for a
                    ' width of 1728 and 217 for 1729.
                    victor.CopyData(v_head + i_y, loc1 + loc2, (w + 7) \ 8)
                Next

            Else

                If bmp.PixelFormat = Drawing.Imaging.PixelFormat.Format8bppIndexed Then
                    ' Lock the bitmap's bits.  
                    bmpdata = bmp.LockBits(bmp_rect, System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format8bppIndexed)
                    ' Get the address of the first line.
                    loc1 = bmpdata.Scan0.ToInt64()
                    ' Allocate the vimage
                    victor.freeimage(victor.vimage)
                    errorcode = victor.allocimage(victor.vimage, w, h, 8)

                    v_stride = bmpdata.Stride

                    v_head = victor.vimage.ibuff

                    For v_y = 0 To (h - 1)
                        loc2 = v_y * v_stride
                        i_y = (h - v_y - 1) * victor.vimage.buffwidth
                        ' An 8-bit row is w bytes, one palette index per pixel.
                        victor.CopyData(v_head + i_y, loc1 + loc2, w)
                    Next

                Else
                    ' Lock the bitmap's bits.  
                    bmpdata = bmp.LockBits(bmp_rect, System.Drawing.Imaging.ImageLockMode.ReadOnly, Drawing.Imaging.PixelFormat.Format24bppRgb)
                    ' Get the address of the first line.
                    loc1 = bmpdata.Scan0.ToInt64()
                    ' Allocate the vimage
                    victor.freeimage(victor.vimage)
                    ' Any other format, such as 32-bit ARGB or 4-bit indexed, is converted to
                    ' 24-bit RGB by LockBits, so vimage in this branch is always 24 bit.
                    errorcode = victor.allocimage(victor.vimage, w, h, 24)
                    v_stride = bmpdata.Stride
                    v_head = victor.vimage.ibuff
                    For v_y = 0 To (h - 1)
                        loc2 = v_y * v_stride
                        i_y = (h - v_y - 1) * victor.vimage.buffwidth
                        ' Each row copies w * 3 bytes; with w = 101 that is 303, one less than the
                        ' stride of 304, which is padded to 4 bytes.
                        victor.CopyData(v_head + i_y, loc1 + loc2, w * 3)
                    Next

                End If
            End If
            ' Unlock the bits.
            bmp.UnlockBits(bmpdata)
            Return 0
        Catch ex As Exception
            MessageBox.Show("Error CreateVimage", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

    End Function


End Class
