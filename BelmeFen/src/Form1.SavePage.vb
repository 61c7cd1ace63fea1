Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form



#Region " Save "
    Public Sub savepagesub()
        'Save current displayed page with both page image and all highlights

        If ip Is Nothing Then Exit Sub
        ' The start page is never written back.
        If sourcefile = "Startpage" Then MessageBox.Show("Changes to the Starter Page cannot be saved.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        Dim bmGraphics1 As Graphics = Graphics.FromImage(ip)
        Dim merged As Boolean
        Dim layer As Integer
        Dim x, y As Integer
        Dim hresipfactor, vresipfactor As Single

        'using 16 bit for all highlights does not work unless stretchbit is set to red 
        'in all images combined modes

        Dim imagebit As Integer
        ' The save depth starts at the page's own depth, and each layer below can only raise it,
        ' never lower it. A 1-bit page stays 1-bit only if every layer is black or white.
        imagebit = originalbits 'make sure to save in at least same bit format as original

        merged = False

        Dim bmp1 As Bitmap  'the image for partially transparent or opaque layers such as speedlayers for copy selection


        Dim d As Single

        Dim rectbmp1, rectbmp2 As Rectangle
        Dim layerpict As Integer

        Dim linecapz As AdjustableArrowCap
        Dim Ax, Ay, Ex1, Ey As Single
        Dim eee As Integer
        Dim ColorMatrix As ColorMatrix
        Dim imageattr As ImageAttributes
        Dim alpha As Integer
        Dim aa As Integer
        Dim pResizedImageSRect As Rectangle

        Dim ColorMatrixElements()() As Single

        Dim tension As Single
        Dim xx As Integer
        Dim param1() As PointF
        Dim matchtransform As Single


        Dim stopx As Integer

        Try

            Cursor = Cursors.WaitCursor
            PictureBox1.Cursor = Cursors.WaitCursor

            'Combine current page with all updated images on overlay area

            createlayerlineup()


            ' layers(), filled by createlayerlineup, holds object indices as strings in drawing
            ' order. Index 0 is the page picture.
            For layer = 0 To highestpicture

                '=0 is picture; first bitmap; others are positive
                layerpict = CInt(layers(layer))


                ' Factor from window units to page-image pixels, used on both axes. A 300 dpi page
                ' at a scaling of 2 gives 300 / 100 / 2 = 1.5, so a picture at Left 100 lands at
                ' pixel 150.
                hresipfactor = ip.HorizontalResolution / 100.0! / scaling  'get scaling factor between draw res = window size (eg 150 dpi = 150 %) and original resolution of image on screen
                vresipfactor = ip.VerticalResolution / 100.0! / scaling

                d = Val(wininfo(layerpict, 2))


                x = pict(layerpict).Left * hresipfactor 'get top left position of insert on window
                y = pict(layerpict).Top * vresipfactor
                Application.DoEvents()

                If wininfo(layerpict, 4) = "highlight" Then

                    Dim gr1a As Graphics

                    ' The cut-out size is the picture size converted to page pixels.
                    bmp1 = New Bitmap((pict(layerpict).Width * hresipfactor), (pict(layerpict).Height * vresipfactor), PixelFormat.Format32bppArgb)
                    gr1a = Graphics.FromImage(bmp1)

                    gr1a.Clear(Color.White)

                    rectbmp2 = New Rectangle(pict(layerpict).Left * hresipfactor, pict(layerpict).Top * vresipfactor, bmp1.Width, bmp1.Height)
                    rectbmp1 = New Rectangle(0, 0, bmp1.Width, bmp1.Height)

                    gr1a.DrawImage(ip, rectbmp1, rectbmp2, GraphicsUnit.Pixel) 'cut out highlight from picture

                    ' White in the copied page area becomes transparent. Drawn over a solid
                    ' highlight-colour fill, white paper shows the highlight colour and darker
                    ' marks keep their own pixels.
                    bmp1.MakeTransparent(Color.White) 'assign white as transparent - for highlight this should be done 
                    'on a picture basis and not entire layer to avoid interference with images below

                    Dim bmp11 As New Bitmap(bmp1.Width, bmp1.Height, PixelFormat.Format24bppRgb)
                    Dim gr11 As Graphics = Graphics.FromImage(bmp11)

                    'alpha blending does not work with palette based images
                    gr11.Clear(SBrush(layerpict).Color) 'this is opaque color of highlight color
                    gr11.DrawImage(bmp1, rectbmp1, rectbmp1, GraphicsUnit.Pixel) ' place bitmap with transparent color at same location

                    bmp11.SetResolution(ip.HorizontalResolution, ip.VerticalResolution)

                    ' This draw is opaque, with no alpha, so the merged pixels are plain colours
                    ' the chosen depth can hold.
                    bmGraphics1.DrawImage(bmp11, rectbmp2, rectbmp1, GraphicsUnit.Pixel)  'highlight is not inserted with alpha blending
                    'as these functions are not supported in palette mode

                    bmp1.Dispose()
                    bmp1 = Nothing
                    gr1a.Dispose()

                    bmp11.Dispose()
                    bmp11 = Nothing
                    gr11.Dispose()

                    ' The highlight colour cannot be kept in a 1-bit image.
                    If imagebit < 8 Then imagebit = 8

                    merged = True

                ElseIf wininfo(layerpict, 4) = "bullet" Then

                    ' Bullets are drawn in window units and scaled. The 6x6 dot sits 3 units
                    ' inside the picture, and at a factor of 1.5 it covers 9x9 image pixels.
                    bmGraphics1.ScaleTransform(hresipfactor, vresipfactor)

                    If SFillPath(layerpict) = True Then
                        bmGraphics1.FillEllipse(SBrush(layerpict), New Rectangle((pict(layerpict).Left) + 3, (pict(layerpict).Top) + 3, 6, 6))
                        ' Both checks are needed: Color.Equals also compares whether the colour is
                        ' named, so an unnamed opaque black fails it while ToArgb still matches.
                        ' Any other bullet colour needs at least 8 bits.
                        If SBrush(layerpict).Color.ToArgb = Color.Black.ToArgb Or SBrush(layerpict).Color.Equals(Color.Black) Then
                            'helps in indexed mode when saving using 8 bit for combined binary and color mode
                        Else
                            If imagebit < 8 Then imagebit = 8
                        End If


                    Else
                        bmGraphics1.DrawEllipse(SPen(layerpict), New Rectangle((pict(layerpict).Left) + 3, (pict(layerpict).Top) + 3, 6, 6))
                        If SPen(layerpict).Color.ToArgb = Color.Black.ToArgb Or SPen(layerpict).Color.Equals(Color.Black) Then
                        Else
                            If imagebit < 8 Then imagebit = 8
                        End If
                    End If

                    bmGraphics1.ResetTransform()

                    merged = True

                ElseIf wininfo(layerpict, 4) = "path" Or wininfo(layerpict, 4) = "path_arrow" Then

                    bmGraphics1.ScaleTransform(hresipfactor, vresipfactor)
                    ' With the default prepend order this translation is applied before the scale.
                    ' The offset is therefore in window units, and it moves the stored path points
                    ' to where the picture now sits.
                    bmGraphics1.TranslateTransform(pict(layerpict).Left - SPathOffset(layerpict).X, pict(layerpict).Top - SPathOffset(layerpict).Y)

                    'make adjustment for setting spen.color transparency
                    If d > 0 Then
                        ' The transparency percent becomes an alpha value: d = 40 gives (100 - 40)
                        ' * 2.5 = 150, and d = 100 gives 0. FromArgb replaces the alpha rather
                        ' than scaling it, so a repeated save gives the same value.
                        alpha = ((100 - d) * 2.5)
                        SPen(layerpict).Color = Color.FromArgb(alpha, SPen(layerpict).Color)
                    End If


                    If wininfo(layerpict, 4) = "path_arrow" Then

                        'draw the line of arrow excluding the arrow head
                        'slightly different operation for line and arrowhead to get head on line end 

                        Dim pat As New GraphicsPath
                        ' Points are taken in pairs (0-1, 2-3, ...). AddLine joins each pair to
                        ' the end of the previous line in the same figure, so the gaps between
                        ' pairs are bridged. This body needs at least two path points.
                        For eee = 0 To PathsCollection(layerpict).PathPoints.GetUpperBound(0) - 1 Step 2

                            pat.AddLine(PathsCollection(layerpict).PathPoints(eee), PathsCollection(layerpict).PathPoints(eee + 1))

                        Next eee
                        bmGraphics1.DrawPath(SPen(layerpict), pat)

                        'draw last segment
                        stopx = PathsCollection(layerpict).PathPoints.GetUpperBound(0)
                        Ax = PathsCollection(layerpict).PathPoints(stopx - 1).X
                        Ay = PathsCollection(layerpict).PathPoints(stopx - 1).Y
                        Ex1 = PathsCollection(layerpict).PathPoints(stopx - 0).X
                        Ey = PathsCollection(layerpict).PathPoints(stopx - 0).Y

                        'only set SPen custom end cap here as will affect all remaining path drawing if set inside Sub update_highlight_coordinates()
                        SPen(layerpict).EndCap = LineCap.Custom

                        ' AdjustableArrowCap sizes are in multiples of pen width, so the head is 4
                        ' widths wide and long and grows with thicker pens.
                        linecapz = New AdjustableArrowCap(4, 4)
                        SPen(layerpict).CustomEndCap = linecapz
                        bmGraphics1.DrawLine(SPen(layerpict), Ax, Ay, Ex1, Ey) 'arrow head pos changes with line direction

                    Else

                        bmGraphics1.DrawPath(SPen(layerpict), PathsCollection(layerpict))

                    End If

                    ' A fill needs both the fill flag and a closed path. An open path is only
                    ' stroked.
                    If SFillPath(layerpict) = True And SClosePath(layerpict) = True Then

                        If SHatch(layerpict) = True Then
                            bmGraphics1.FillPath(SBrushHatch(layerpict), PathsCollection(layerpict))
                        Else

                            'make adjustment for setting spen.color transparency
                            If d > 0 Then
                                alpha = ((100 - d) * 2.5)
                                SBrush(layerpict).Color = Color.FromArgb(alpha, SBrush(layerpict).Color)
                            End If

                            bmGraphics1.FillPath(SBrush(layerpict), PathsCollection(layerpict))
                        End If

                        ' A black or white fill keeps the current depth. Any other fill colour
                        ' raises it to 8 bits.
                        If SBrush(layerpict).Color.ToArgb = Color.Black.ToArgb Or SBrush(layerpict).Color.Equals(Color.Black) Or SBrush(layerpict).Color.Equals(Color.White) Then
                            'note color cannot be an indexed color as would no longer keep partial transparent color

                        Else
                            If imagebit < 8 Then imagebit = 8
                        End If

                    End If

                    bmGraphics1.ResetTransform()
                    If SPen(layerpict).Color.ToArgb = Color.Black.ToArgb Or SPen(layerpict).Color.Equals(Color.Black) Then
                    Else
                        If imagebit < 8 Then imagebit = 8
                    End If

                    ' A partly transparent stroke blends into intermediate colours, which a 1-bit
                    ' image cannot hold.
                    If d > 0 Then
                        'makes sense it must be stored as actual colors
                        If imagebit < 8 Then imagebit = 8
                    End If

                    merged = True

                ElseIf wininfo(layerpict, 4) = "bmp" Or wininfo(layerpict, 4) = "bmp1" Or wininfo(layerpict, 4) = "bmp8" Then


                    If d > 0 Then

                        ' The same percent becomes an alpha multiplier in the colour matrix: d =
                        ' 25 gives 0.75. Only the alpha diagonal differs from identity, so RGB is
                        ' unchanged.
                        matchtransform = 1.0! - d / 100.0!

                        'standard alpha value ranges from 0 transparent to 1 opaque
                        ColorMatrixElements = New Single()() {New Single() {1.0!, 0.0!, 0.0!, 0.0!, 0.0!}, New Single() {0.0!, 1.0!, 0.0!, 0.0!, 0.0!}, New Single() {0.0!, 0.0!, 1.0!, 0.0!, 0.0!}, New Single() {0.0!, 0.0!, 0.0!, matchtransform, 0.0!}, New Single() {0.0!, 0.0!, 0.0!, 0.0!, 1.0!}}


                        ColorMatrix = New ColorMatrix(ColorMatrixElements)
                        imageattr = New ImageAttributes
                        imageattr.SetColorMatrix(ColorMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)

                        ' Width is divided by scaling, and height is also corrected by the
                        ' vertical/horizontal resolution ratio. With equal resolutions and scaling
                        ' 2, a 600x400 insert is drawn at 300x200.
                        pResizedImageSRect = New Rectangle(x, y, bmp_insert(layerpict).Width / scaling, (bmp_insert(layerpict).Height / (hresipfactor) * vresipfactor) / scaling)
                        bmGraphics1.DrawImage(bmp_insert(layerpict), pResizedImageSRect, 0, 0, bmp_insert(layerpict).Width, bmp_insert(layerpict).Height, GraphicsUnit.Pixel, imageattr)
                    Else
                        bmGraphics1.DrawImage(bmp_insert(layerpict), x, y, (bmp_insert(layerpict).Width) / scaling, ((bmp_insert(layerpict).Height) / (hresipfactor) * vresipfactor) / scaling)
                    End If

                    'find original bits per pixel
                    If wininfo(layerpict, 4) = "bmp1" Then
                        aa = 1
                    ElseIf wininfo(layerpict, 4) = "bmp8" Then
                        aa = 8
                    Else
                        aa = 24
                    End If

                    ' Math.Max keeps the deepest requirement so far, so a 24-bit insert forces 24
                    ' bits even after an 8-bit one.
                    imagebit = Math.Max(imagebit, aa)

                    merged = True


                ElseIf wininfo(layerpict, 4) = "freehand" Or wininfo(layerpict, 4) = "freehand1" Then

                    'cannot find inputspline to output standard beziers and endpoints
                    'to draw manually a curve without joins at all endpoints removes anchor point
                    bmGraphics1.ScaleTransform(hresipfactor, vresipfactor)
                    bmGraphics1.TranslateTransform(pict(layerpict).Left - SPathOffset(layerpict).X, pict(layerpict).Top - SPathOffset(layerpict).Y)

                    tension = 0.5

                    ReDim param1(PathsCollection(layerpict).PointCount - 1)
                    ' A VB For variable leaves the loop one past its end value, so xx ends at
                    ' PointCount - 1. That is the last slot of param1, which the next lines fill.
                    ' With a single point the loop is skipped and xx is 0.
                    For xx = 0 To PathsCollection(layerpict).PointCount - 2    'connect all line segements except for last one which does not undergo transform
                        param1(xx).X = PathsCollection(layerpict).PathPoints(xx).X
                        param1(xx).Y = PathsCollection(layerpict).PathPoints(xx).Y

                    Next

                    Application.DoEvents()
                    ' The last point comes from PointsCollection, not from the path.
                    param1(xx).X = PointsCollection(layerpict).X  'add last point
                    param1(xx).Y = PointsCollection(layerpict).Y

                    If d > 0 Then
                        'make adjustment for setting spen.color transparency
                        alpha = ((100 - d) * 2.5)
                        SPen(layerpict).Color = Color.FromArgb(alpha, SPen(layerpict).Color)
                    End If
                    bmGraphics1.DrawCurve(SPen(layerpict), param1, tension)

                    bmGraphics1.ResetTransform()

                    ' Only "freehand" forces 8 bits; "freehand1" keeps the current depth.
                    If wininfo(layerpict, 4) = "freehand" Then
                        If imagebit < 8 Then imagebit = 8
                    End If

                    merged = True

                End If

            Next layer

            ' If no layer was merged, nothing is written and the page file is left as it was.
            If merged = False Then
                Cursor = Cursors.Default
                PictureBox1.Cursor = Cursors.Default
                bmGraphics1.Dispose()
                Exit Sub
            End If

            If demoversion = True Then bmGraphics1.DrawString("BelmeFen DEMO version www.daldanor.example", New Font("Arial", 10), Brushes.Black, 0, 0)

            Application.DoEvents()

            Try

                If imagebit = 1 Then
                    Dim hres, vres As Integer
                    hres = ip.HorizontalResolution
                    vres = ip.VerticalResolution
                    ip = reducecolor(ip, 1)
                    ip.SetResolution(hres, vres)

                ElseIf imagebit = 8 Then

                    Try

                        Dim hres, vres As Integer
                        hres = ip.HorizontalResolution
                        vres = ip.VerticalResolution

                        If vimage.buffwidth <> 0 Then
                            freeimage(vimage)
                        End If
                        If vimage2.buffwidth <> 0 Then
                            freeimage(vimage2)
                        End If

                        ' vimage receives 3 bytes per pixel, each row padded to 4 bytes: a
                        ' 1000x800 page gives 1000 * 800 * 24 / 8 = 2,400,000 bytes.
                        aa = allocimage(vimage, ip.Width, ip.Height, 24)

                        ' The page is locked as 24bpp so the copied buffer matches the 24-bit
                        ' layout allocated above.
                        Dim myBitmapData As BitmapData = ip.LockBits(New Rectangle(0, 0, ip.Width, ip.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)

                        CopyBitmaptoVicImage(vimage.ibuff, myBitmapData.Scan0, myBitmapData.Stride * ip.Height)

                        aa = allocimage(vimage2, ip.Width, ip.Height, 8)

                        aa = convertrgbtopal(256, vimage, vimage2) 'ok 2.60

                        ' The mirror and the 180-degree rotation run in place on vimage2, in this
                        ' order, before its bitmap handle is read.
                        aa = mirrorimage(vimage2, vimage2) 'this does in place changes
                        aa = rotate(180, vimage2, vimage2)

                        ip.UnlockBits(myBitmapData)
                        ' The resolution is read before conversion and set again here, so the
                        ' 8-bit page keeps its dpi.
                        ip = System.Drawing.Image.FromHbitmap(vimage2.hBitmap)
                        ip.SetResolution(hres, vres)


                        ' The 8-bit page is written here and again by the general save below.
                        savebmp(ip, temp_pagefile & "_" & currentpage.ToString & ".bmp")

                        If vimage.buffwidth <> 0 Then
                            freeimage(vimage)
                        End If
                        If vimage2.buffwidth <> 0 Then
                            freeimage(vimage2)
                        End If

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                ElseIf imagebit = 32 Then
                    Dim bmpsave As Bitmap = New Bitmap(ip)
                    Dim hres, vres As Integer
                    hres = ip.HorizontalResolution
                    vres = ip.VerticalResolution

                    ip.Dispose()
                    ip = Nothing
                    ip = New Bitmap(bmpsave.Width, bmpsave.Height, PixelFormat.Format24bppRgb)
                    Dim g As Graphics = Graphics.FromImage(ip)

                    g.Clear(Color.White) 'eliminate white transparent color, then use makeTransparent again
                    g.DrawImage(bmpsave, 0, 0)
                    ip.SetResolution(hres, vres)

                    bmpsave.Dispose()
                    bmpsave = Nothing
                    g.Dispose()

                End If

            Catch ex As Exception
                'continue

            End Try

            Try

                ' This runs whatever depth was chosen, so any image still at 32 bits is flattened
                ' before saving.
                If Image.GetPixelFormatSize(ip.PixelFormat) = 32 Then
                    Dim bmpsave As Bitmap = New Bitmap(ip)
                    Dim hres, vres As Integer
                    hres = ip.HorizontalResolution
                    vres = ip.VerticalResolution

                    ip.Dispose()
                    ip = Nothing
                    ip = New Bitmap(bmpsave.Width, bmpsave.Height, PixelFormat.Format24bppRgb)
                    Dim g As Graphics = Graphics.FromImage(ip)

                    g.Clear(Color.White) 'eliminate white transparent color, then use makeTransparent again
                    g.DrawImage(bmpsave, 0, 0)
                    ip.SetResolution(hres, vres)

                    bmpsave.Dispose()
                    bmpsave = Nothing
                    g.Dispose()

                End If

            Catch ex As Exception
                'continue
            End Try
            savebmp(ip, temp_pagefile & "_" & currentpage.ToString & ".bmp")

            Application.DoEvents()

            ' This clears the first 999 entries, so bmp_insert must hold at least 999 elements or
            ' it throws.
            Array.Clear(bmp_insert, 0, 999)
            savedfile = False
            ' Marks the page as saved and the document as not yet saved.
            savedpage = True

            bmGraphics1.Dispose()

        Catch ex As Exception
            bmGraphics1.Dispose()
            Cursor = Cursors.Default
            PictureBox1.Cursor = Cursors.Default
            MessageBox.Show("Error saving page. " & ex.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor = Cursors.Default
        PictureBox1.Cursor = Cursors.Default

        ' Drawing of new objects stays off until a tool is chosen again.
        draw = "" 'disable drawing of new objects on page
        colorbuttons()
        Refresh()

    End Sub
#End Region

    Private Sub SaveToolStripButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        'Save whole doc file
        savefilesub(1, nrpagessource) 'save entire range

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        Dim message As String = applicationname & vbCrLf & "Version " & Application.ProductVersion
        message &= vbCrLf & vbCrLf & "Copyright 2008-2010 J Selrenix / Daldanor Inc.  All Rights Reserved."
        message &= vbCrLf & "Supplied AS IS without any warranties or liabilities."
        If licensecode <> "" Then
            ' Codes of 15 characters or fewer show no license line. A code with a dash after its
            ' second character shows its last 15 characters; otherwise the last 10 are shown.
            If licensecode.Length > 15 Then
                If licensecode.IndexOf("-") > 1 Then
                    message &= vbCrLf & vbCrLf & "License: " & licensecode.Substring((licensecode.Length) - 15)
                Else
                    message &= vbCrLf & vbCrLf & "License: " & licensecode.Substring((licensecode.Length) - 10)
                End If
            End If
        Else
            message &= vbCrLf & vbCrLf & "DEMO VERSION"
        End If

        MessageBox.Show(message, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub ButtonSendtoBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSendtoBack.Click
        'shift the layers below the current picture's up by one position
        'and put the current picture at the bottom of the order

        If highestpicture > 0 Then
            For loopx = highestpicture To 0 Step -1
                If Val(wininfo(loopx, 3)) < Val(wininfo(currentpict, 3)) Then wininfo(loopx, 3) = Val(wininfo(loopx, 3)) + 1
            Next
            wininfo(currentpict, 3) = 0    'set current picture to be last on list to bottom of order
        End If

        pict(currentpict).Visible = False

    End Sub

#Region " Navigation "

    Private Sub ButtonSelectHighlightColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectHighlightColor.Click
        'Set color of new highlight

        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LabelHighlightColor.BackColor = Me.ColorDialog1.Color
            highlightcolor = Me.ColorDialog1.Color
        End If

    End Sub

    Private Sub LabelHighlightColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHighlightColor.Click
        'Set color of new highlight
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LabelHighlightColor.BackColor = Me.ColorDialog1.Color
            highlightcolor = Me.ColorDialog1.Color
        End If
    End Sub

    Private Sub ButtonPageFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPageFirst.Click
        'Go back to lowest page number
        openpage(1)
    End Sub

    Private Sub ButtonPagePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPagePrevious.Click
        'Go back one page
        openpage(currentpage - 1)
    End Sub

    Private Sub ButtonPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPageNext.Click
        'Advance one page
        openpage(currentpage + 1)
    End Sub

    Private Sub ButtonPageLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPageLast.Click
        'Advance to last page
        openpage(nrpagessource)
    End Sub

    Private Sub ButtonPageOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPageOther.Click
        'Enter a new page number
        Try

            Dim result As String
            Dim pagenumber As Integer

            result = InputBox("Please enter page number between 1 and  " & nrpagessource & ".")
            ' Val returns 0 for text that is not a number, so a cancelled or invalid entry exits
            ' silently below.
            pagenumber = Val(result)

            If pagenumber <= 0 Then Exit Sub
            ' Only numbers above the page count get a message; zero or negative values exit
            ' without one.
            If pagenumber > nrpagessource Then
                MessageBox.Show("Incorrext page number.", "Page Number", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            openpage(pagenumber)
        Catch ex As Exception
            MessageBox.Show("Cannot open the page. " & ex.Message, "Page Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region


#Region " Menu "

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        'Clear changes on page
        'delete all pictures and reload the last saved page
        Dim rx As Integer

        If MessageBox.Show("OK to clear all changes on this page?", "Clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            savedpage = True

            For rx = 0 To highestpicture  'erase all child pictures
                If Not (pict(rx) Is Nothing) Then deleteobject(rx)
            Next

            PictureBox1.Refresh()

            openpage(currentpage) 'reset to last saved page

            Refresh()

        End If


    End Sub

#End Region


#Region " Help "

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click

        Try

            Dim myProcess As New System.Diagnostics.Process()
            ' The help file opens with whatever program the system associates with PDF. A missing
            ' file or a missing viewer is reported in the catch.
            myProcess.StartInfo.FileName = System.IO.Path.Combine(Application.StartupPath(), "Help_BelmeFen.pdf")
            myProcess.Start()
            myProcess.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#End Region



#Region " ColorPicker "

    Private Sub ButtonColorPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Colorpicker tool to select the color of highlights on screen
        Dim thiscursor As Cursor

        Try

            Dim bmp As New Bitmap(ImageList1.Images(0))
            bmp.MakeTransparent(Color.White)
            ' If the image list is empty or the icon fails, the catch keeps the current cursor,
            ' and colour-pick mode is still set.
            thiscursor = New Cursor(bmp.GetHicon)
            bmp.Dispose()
            PictureBox1.Cursor = thiscursor

        Catch ex As Exception
            'default cursor is ok if the cursor image cannot be used

        End Try

        draw = "colorpick"
        colorbuttons()

    End Sub

    ''' <summary>Drops the current page's edited copy and shows the page from the source again.</summary>
    Sub restorepage()
        Dim pagefile As String = temp_pagefile & "_" & currentpage.ToString & ".bmp"
        If File.Exists(pagefile) Then File.Delete(pagefile)
        openpage(currentpage)
        RestoreCurrentPageToolStripMenuItem.Enabled = False
    End Sub

#End Region


    Private Sub PictureBoxMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxMaster.MouseDown
        'sets start point 
        dragstart.X = e.X
        dragstart.Y = e.Y
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' e.X and e.Y are relative to the picture clicked, so the menu is placed relative to it.
            ContextMenuStrip2.Show(CType(sender, Control), New Point(e.X, e.Y))

        End If
    End Sub


End Class
