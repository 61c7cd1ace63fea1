' Handles cropping the page image, rotating an overlay by a dragged line, and turning the pending
' freehand path into an overlay. cropimage and rotateperline both read the drag stored in pt_start
' and pt_end. cropimage writes a new page bitmap to the temp page file and reloads it with
' openpage. completepath2 renders pth2 into a transparent bitmap at twice its size, stores it in
' the first empty bmp_insert slot with matching wininfo and S* entries, and places it with
' createpicturebox. Most tool handlers call completepath2("") first when draw is "path", which
' ends by clearing draw, so a pending path becomes an overlay before the mode changes.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Crops the page to the dragged rectangle and saves the result as the page file. The output
    ''' keeps the page's DPI and, where originalbits calls for it, its bit depth. Any failure
    ''' outside the inner save block only beeps.
    ''' </summary>
    Sub cropimage()
        Try
            'Get the four points where we did the MouseDowns and Ups to begin
            'and end cropping, and make rectangles out of them.
            Dim pt_start_crop As Point
            Dim pt_end_crop As Point
            ' Subtracting point2screen moves both drag points into the pixel coordinates that
            ' DrawImage later reads from bmp_save.
            pt_start_crop.X = pt_start.X - point2screen.X
            pt_start_crop.Y = pt_start.Y - point2screen.Y
            pt_end_crop.X = pt_end.X - point2screen.X
            pt_end_crop.Y = pt_end.Y - point2screen.Y
            Dim rect_to_crop_from As New Rectangle
            Dim rect_to_crop_to As RectangleF
            rect_to_crop_from.X = pt_start_crop.X
            rect_to_crop_from.Y = pt_start_crop.Y
            ' Size is end minus start, so a drag from (100,50) to (400,200) gives a 300 by 150
            ' rectangle at (100,50).
            rect_to_crop_from.Width = pt_end_crop.X - pt_start_crop.X
            rect_to_crop_from.Height = pt_end_crop.Y - pt_start_crop.Y

            ' A selection is rejected only when both sides are under 10 pixels; a 5 by 200 drag
            ' still crops.
            If rect_to_crop_from.Width < 10 And rect_to_crop_from.Height < 10 Then
                Beep()
                Exit Sub
            End If

            'Now actually do the crop.
            Dim bmp_save As Bitmap
            ' A clone is drawn from, so the source stays usable after openpage replaces
            ' PictureBox1.Image, and it is disposed in the cleanup below.
            bmp_save = PictureBox1.Image.Clone()

            'Attempt to get it to save the proper DPI
            Dim bmp_save_with_proper_dpi As Bitmap
            Dim xreso As Single
            ' The factor is rounded as the page's objects are shown, so 200 dpi and 250 dpi both
            ' give 2. A 300 by 150 crop at 200 dpi becomes a 600 by 300 bitmap.
            xreso = displayratio(ip.HorizontalResolution)
            Dim yreso As Single
            yreso = displayratio(ip.VerticalResolution)
            ' The target is 24-bit RGB, so any alpha in the source is flattened onto the white
            ' cleared next.
            bmp_save_with_proper_dpi = New Bitmap(rect_to_crop_from.Width * xreso, rect_to_crop_from.Height * yreso, Imaging.PixelFormat.Format24bppRgb)
            bmp_save_with_proper_dpi.SetResolution(ip.HorizontalResolution, ip.VerticalResolution)

            Dim g_save As Graphics
            g_save = Graphics.FromImage(bmp_save_with_proper_dpi)
            ' White fills any part of the target that the source rectangle does not cover.
            g_save.Clear(Color.White)

            rect_to_crop_to = New RectangleF(0, 0, bmp_save_with_proper_dpi.Width, bmp_save_with_proper_dpi.Height)
            ' The source rectangle is stretched over the whole target, so with a factor of 2 each
            ' source pixel becomes a 2 by 2 block.
            g_save.DrawImage(bmp_save, rect_to_crop_to, rect_to_crop_from, GraphicsUnit.Pixel)
            Application.DoEvents()

            g_save.Dispose()
            g_save = Graphics.FromImage(bmp_save_with_proper_dpi)

            Try
                Application.DoEvents()
                Try
                    ' originalbits chooses the saved depth: 1 goes through reducecolor, 8 through
                    ' an in-memory GIF, 32 is redrawn on white at 24 bits, and any other value
                    ' keeps the 24-bit bitmap. A failed conversion is swallowed and the bitmap as
                    ' it then stands is still saved.
                    If originalbits = 1 Then
                        Dim xreso2 As Integer = CInt(ip.HorizontalResolution)
                        Dim yreso2 As Integer = CInt(ip.VerticalResolution)
                        bmp_save_with_proper_dpi = reducecolor(bmp_save_with_proper_dpi, 1)
                        ' The page DPI is reapplied to the bitmap reducecolor returns.
                        bmp_save_with_proper_dpi.SetResolution(xreso2, yreso2)
                    ElseIf originalbits = 8 Then
                        Dim mstream As New System.IO.MemoryStream()
                        ' GIF encoding limits the image to a 256-colour palette. The stream is
                        ' left open because a Bitmap read from a stream needs it while the bitmap
                        ' lives.
                        bmp_save_with_proper_dpi.Save(mstream, System.Drawing.Imaging.ImageFormat.Gif)
                        Dim xreso2 As Integer = CInt(ip.HorizontalResolution)
                        Dim yreso2 As Integer = CInt(ip.VerticalResolution)
                        ' The old bitmap is disposed before the variable is pointed at the
                        ' reloaded one.
                        bmp_save_with_proper_dpi.Dispose()
                        bmp_save_with_proper_dpi = Nothing
                        bmp_save_with_proper_dpi = New Bitmap(mstream)
                        bmp_save_with_proper_dpi.SetResolution(xreso2, yreso2)
                    ElseIf originalbits = 32 Then
                        Dim bmp_temp_savebmp As New Bitmap(bmp_save_with_proper_dpi)
                        Dim xreso2 As Integer = CInt(ip.HorizontalResolution)
                        Dim yreso2 As Integer = CInt(ip.VerticalResolution)
                        bmp_save_with_proper_dpi.Dispose()
                        bmp_save_with_proper_dpi = Nothing
                        ' A fresh 24-bit bitmap is cleared to white and the copy drawn onto it,
                        ' which drops any alpha channel.
                        bmp_save_with_proper_dpi = New Bitmap(bmp_temp_savebmp.Width, bmp_temp_savebmp.Height, Imaging.PixelFormat.Format24bppRgb)
                        Dim g_save2 As Graphics
                        g_save2 = Graphics.FromImage(bmp_save_with_proper_dpi)
                        g_save2.Clear(Color.White)
                        g_save2.DrawImage(bmp_temp_savebmp, 0, 0)
                        bmp_save_with_proper_dpi.SetResolution(xreso2, yreso2)
                        bmp_temp_savebmp.Dispose()
                        bmp_temp_savebmp = Nothing
                        g_save2.Dispose()
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' This check looks at the source clone, not originalbits, so a 32-bit page
                    ' image is flattened to 24 bits even after the branch above ran.
                    If Image.GetPixelFormatSize(bmp_save.PixelFormat) = 32 Then
                        Dim bmp_temp_savebmp As New Bitmap(bmp_save_with_proper_dpi)
                        Dim xreso2 As Integer = CInt(ip.HorizontalResolution)
                        Dim yreso2 As Integer = CInt(ip.VerticalResolution)
                        bmp_save_with_proper_dpi.Dispose()
                        bmp_save_with_proper_dpi = Nothing
                        bmp_save_with_proper_dpi = New Bitmap(bmp_temp_savebmp.Width, bmp_temp_savebmp.Height, Imaging.PixelFormat.Format24bppRgb)
                        Dim g_save2 As Graphics
                        g_save2 = Graphics.FromImage(bmp_save_with_proper_dpi)
                        g_save2.Clear(Color.White)
                        g_save2.DrawImage(bmp_temp_savebmp, 0, 0)
                        bmp_save_with_proper_dpi.SetResolution(xreso2, yreso2)
                        bmp_temp_savebmp.Dispose()
                        bmp_temp_savebmp = Nothing
                        g_save2.Dispose()
                    End If
                Catch ex As Exception
                End Try
                ' For page 3 the file is temp_pagefile followed by "_3.bmp".
                savebmp(bmp_save_with_proper_dpi, temp_pagefile & "_" & currentpage.ToString & ".bmp")
                Application.DoEvents()
                ' Entries 0 through 998 of bmp_insert are cleared before the page is reopened.
                ' completepath2 treats a Nothing entry as free.
                Array.Clear(bmp_insert, 0, 999)

                ' The page file now differs from the saved document.
                savedfile = False
                savedpage = True

                g_save.Dispose()

                ' Reloads the page from the file just written, so PictureBox1 shows the cropped
                ' image.
                openpage(currentpage)
            Catch ex As Exception
                ' On a save error the cursors are reset and the message shown, and the cleanup
                ' below still runs.
                Me.Cursor = Cursors.Default
                PictureBox1.Cursor = Cursors.Default
                MessageBox.Show("Error cropping. " & ex.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            Me.Cursor = Cursors.Default
            ' Both bitmaps are disposed whether or not the save succeeded.
            If Not bmp_save Is Nothing Then bmp_save.Dispose() : bmp_save = Nothing
            If Not bmp_save_with_proper_dpi Is Nothing Then bmp_save_with_proper_dpi.Dispose() : bmp_save_with_proper_dpi = Nothing
            g_save.Dispose()
            ' Clearing draw ends crop mode.
            draw = ""

            colorbuttons()
            PictureBox1.Refresh()
            PictureBox1.Cursor = Cursors.Default
            ' The restore item is enabled so the crop can be undone from the menu.
            RestoreCurrentPageToolStripMenuItem.Enabled = True
            Me.Refresh()
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Any pending path is finished before the mode becomes "crop", because completepath2 itself
    ''' resets draw.
    ''' </summary>
    Private Sub ButtonCrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCrop.Click
        If draw = "path" Then completepath2("")
        draw = "crop"
        colorbuttons()
        MessageBox.Show("Please outline the area that you wish to crop." & vbCrLf & " If incorrect, you can restore the image via the File menu.", "Crop", MessageBoxButtons.OK, MessageBoxIcon.Information)
        PictureBox1.Cursor = Cursors.Cross
    End Sub

    ''' <summary>
    ''' Same as ButtonCrop_Click except that the message points to the Edit menu.
    ''' </summary>
    Private Sub ToolStripMenuItemCrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCrop.Click
        If draw = "path" Then completepath2("")
        draw = "crop"
        colorbuttons()
        MessageBox.Show("Please outline the area that you wish to crop." & vbCrLf & " If incorrect, you can restore the image via the Edit menu.", "Crop", MessageBoxButtons.OK, MessageBoxIcon.Information)
        PictureBox1.Cursor = Cursors.Cross
    End Sub

    ''' <summary>
    ''' Finishes any pending path, saves the page through savepagesub and reloads it so the saved
    ''' state is what is shown.
    ''' </summary>
    Private Sub ButtonCommit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCommit.Click
        If draw = "path" Then completepath2("")
        savepagesub()
        openpage(currentpage)
        RestoreCurrentPageToolStripMenuItem.Enabled = True
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
    End Sub

    ''' <summary>
    ''' Enters rotate mode and shows a FormDisappearing hint placed 200 pixels right of and 150
    ''' pixels below the form's corner.
    ''' </summary>
    Private Sub RotatePerLineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RotatePerLineToolStripMenuItem.Click
        draw = "rotate"
        colorbuttons()
        PictureBox1.Cursor = Cursors.Cross
        Dim f As New FormDisappearing
        f.Label1.Text = "With your mouse, draw a line at the angle of the desired rotation."
        f.Top = Me.Top + 150
        f.Left = Me.Left + 200
        f.TimeInterval = 50
        f.colorselection = Color.LightYellow
        f.Show()
    End Sub

    ''' <summary>
    ''' Rotates the overlay in slot currentpict to the angle of the dragged line, then resizes its
    ''' picture box to the new bitmap at display scale.
    ''' </summary>
    Sub rotateperline()
        Dim rotate_flip As Boolean = False
        Dim rotateangle As Single
        Dim lineangle As Single
        Try
            Dim y As Integer
            Dim linelength As Integer
            Dim x As Integer
            x = pt_end.X - pt_start.X
            y = pt_end.Y - pt_start.Y
            ' Lines shorter than 50 pixels on both axes are rejected, which also rules out a
            ' zero-length line.
            If System.Math.Abs(x) < 50 And System.Math.Abs(y) < 50 Then
                Beep()
                Exit Sub
            End If
            ' The length is stored as an Integer, so x = 100, y = 100 gives 141 rather than
            ' 141.42.
            linelength = Math.Sqrt(x * x + y * y)
            ' Acos of y over the length is the angle from the downward screen y axis, between 0
            ' and 180 degrees. For x = 100, y = -100 it is about 135.
            rotateangle = Math.Acos(y / linelength)
            lineangle = (rotateangle * 180) / (Math.PI)

            ' Together with the 360 subtraction below, each branch yields the drag direction
            ' measured counterclockwise on screen from pointing right. Up-right gives 45, up-left
            ' 135, down-left 225, down-right 315, straight up 90, straight down 270.
            If x > 0 Then
                If y > 0 Then 'quadrant 1
                    ' x
                    '   x  x
                    rotate_flip = True
                    ' Right and down, e.g. (100,100): acos about 45 gives 45, which the flip turns
                    ' into 315.
                    lineangle = 90 - lineangle
                ElseIf y < 0 Then 'quadrant 2
                    '   x  x
                    ' x
                    rotate_flip = False
                    ' Right and up, e.g. (100,-100): acos about 135 gives 45, used as is.
                    lineangle = lineangle - 90
                ElseIf y = 0 Then
                    ' x  x
                    rotate_flip = True
                    lineangle = 0
                End If
            ElseIf x < 0 Then
                If y > 0 Then 'quadrant 4
                    '       x
                    ' x  x
                    rotate_flip = True
                    ' Left and down, e.g. (-100,100): acos about 45 gives 135, flipped to 225.
                    lineangle = lineangle + 90
                ElseIf y < 0 Then 'quadrant 3
                    ' x  x
                    '       x
                    rotate_flip = False
                    ' Left and up, e.g. (-100,-100): acos about 135 gives 135, used as is.
                    lineangle = 270 - lineangle
                ElseIf y = 0 Then
                    '       x
                    ' x  x
                    rotate_flip = True
                    ' Horizontal to the left stays 180 after the flip, while horizontal to the
                    ' right becomes 360.
                    lineangle = 180
                End If
            ElseIf x = 0 Then
                If y > 0 Then 'on positive Y axis
                    '   x
                    '   x
                    rotate_flip = True
                    lineangle = 90
                ElseIf y < 0 Then 'on negative Y axis
                    '   x
                    '   x
                    rotate_flip = False
                    lineangle = 90
                Else
                    ' Reached only for a zero-length line, which the length check above already
                    ' excludes.
                    Exit Sub
                End If
            End If

            ' Lines pointing down or sideways take the flipped angle. Otherwise both branches do
            ' the same work.
            If rotate_flip = True Then
                lineangle = 360 - lineangle
                bmp_insert(currentpict) = rotateimage(lineangle)
                Application.DoEvents()
                Dim xreso As Single
                ' The overlay's own DPI sets the ratio. Path overlays at 192 dpi give 2, so the
                ' box is half the bitmap's pixel size.
                xreso = displayratio(bmp_insert(currentpict).HorizontalResolution)
                pict(currentpict).Image = bmp_insert(currentpict)
                pict(currentpict).Width = bmp_insert(currentpict).Width / xreso
                pict(currentpict).Height = bmp_insert(currentpict).Height / xreso
                ' When the number in wininfo column 2 is above zero, the box is hidden and the
                ' object buttons are disabled. Otherwise it stays shown with the rotated image.
                If CDbl(wininfo(currentpict, 2)) > 0 Then
                    pict(currentpict).Visible = False
                    PictureBox1.Refresh()

                    ButtonRotate.Enabled = False
                    ButtonSendtoBack.Enabled = False
                    ButtonDelete.Enabled = False
                    ButtonTransparency.Enabled = False
                End If
            Else
                bmp_insert(currentpict) = rotateimage(lineangle)
                Application.DoEvents()
                Dim xreso As Single
                xreso = displayratio(bmp_insert(currentpict).HorizontalResolution)
                pict(currentpict).Image = bmp_insert(currentpict)
                pict(currentpict).Width = bmp_insert(currentpict).Width / xreso
                pict(currentpict).Height = bmp_insert(currentpict).Height / xreso
                If CDbl(wininfo(currentpict, 2)) > 0 Then
                    pict(currentpict).Visible = False
                    PictureBox1.Refresh()

                    ButtonRotate.Enabled = False
                    ButtonSendtoBack.Enabled = False
                    ButtonDelete.Enabled = False
                    ButtonTransparency.Enabled = False
                End If
            End If
            PictureBox1.Refresh()
        Catch ex As Exception
            ' Any error beeps, for example a currentpict of -1 indexing pict.
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' meth selects how pth2 is finished: "" draws the outline only, "arrow" adds an arrowhead, and
    ''' any value containing "fill" closes and fills the path. The "select" variants ask for a
    ''' colour first.
    ''' </summary>
    Sub completepath2(ByVal meth As String)
        Try

            ' The current overlay's box is hidden before the new overlay is made.
            If currentpict >= 0 Then pict(currentpict).Visible = False

            Dim destbmp As Bitmap
            Dim offx As Integer
            Dim offy As Integer
            Dim fillcolor_path As Color
            Dim pen As Pen
            If meth = "hatchfill" Or meth = "hatchfillselect" Then
                ' Tag is cleared before the dialog, so an empty Tag afterwards means the hatch
                ' dialog was accepted.
                frmHatchFill.Tag = ""
                frmHatchFill.ShowDialog()
                Me.BringToFront()
                If frmHatchFill.Tag = "" Then
                    hatchfill = True
                End If
            End If
            Const conversion As Single = 2.0
            Dim hatchstyle_path As Drawing2D.HatchStyle
            fillcolor_path = fillcolor
            If meth = "fillcolorselect" Or meth = "hatchfillselect" Then
                ColorDialog2.Color = fillcolor
                If ColorDialog2.ShowDialog = DialogResult.OK Then
                    fillcolor_path = ColorDialog2.Color
                Else
                    ' Cancelling the colour dialog leaves pth2 and draw as they were, so the path
                    ' is still pending.
                    Exit Sub
                End If
            End If

            pen = New Pen(drawcolor, linethickness)
            Dim psize As SizeF
            psize = pth2.GetBounds.Size
            ' The bitmap is the path bounds plus a 10-unit margin on each side, doubled. Bounds of
            ' 100 by 50 give 240 by 140 pixels. ARGB allows the transparency applied later.
            destbmp = New Bitmap(CInt((psize.Width + 20) * conversion), CInt((psize.Height + 20) * conversion), Imaging.PixelFormat.Format32bppArgb)


            ' The Single bounds are rounded to whole pixels when stored in these Integers.
            offx = pth2.GetBounds.X
            offy = pth2.GetBounds.Y

            g_path = Graphics.FromImage(destbmp)
            ' The background is almostwhite so that only it becomes transparent at the end, while
            ' white drawn on the path stays opaque.
            g_path.Clear(almostwhite)
            g_path.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g_path.ScaleTransform(conversion, conversion)

            ' The translation happens before the scale, so a point at the bounds' left edge maps
            ' to (0 + 10) * 2 = 20 pixels in.
            g_path.TranslateTransform(10 - offx, 10 - offy)


            If meth = "arrow" Then
                Dim numpoints As Integer
                ' numpoints is the last index, so the final segment runs between the last two
                ' points. A path with fewer than two points throws and ends in the beep.
                numpoints = pth2.PathPoints.GetUpperBound(0)
                Dim xa As Single
                Dim ya As Single
                Dim xb As Single
                Dim yb As Single
                xa = pth2.PathPoints(numpoints - 1).X
                ya = pth2.PathPoints(numpoints - 1).Y
                xb = pth2.PathPoints(numpoints - 0).X
                yb = pth2.PathPoints(numpoints - 0).Y
                pen.EndCap = Drawing2D.LineCap.Custom
                Dim pencover As New Pen(Color.White, linethickness)
                ' A white line covers the last segment before the arrow version is drawn over it.
                g_path.DrawLine(pencover, xa, ya, xb, yb)
                pencover.Dispose()
                ' Arrow cap size is in multiples of the pen width, so the head grows with
                ' linethickness.
                Dim acap As New Drawing2D.AdjustableArrowCap(4, 4)
                pen.CustomEndCap = acap
                g_path.DrawLine(pen, xa, ya, xb, yb)
            End If


            ' Any fill closes the figure, so the fill and the later outline both include the
            ' closing edge.
            If Not meth.IndexOf("fill") = -1 Then
                pathclosed = True
                pth2.CloseFigure()
                If meth = "fillcolor" Or meth = "fillcolorselect" Then
                    Using fillbrush As New SolidBrush(fillcolor_path)
                        g_path.FillPath(fillbrush, pth2)
                    End Using
                ElseIf meth = "hatchfill" Or meth = "hatchfillselect" Then
                    ' Indexes 0 to 4 map to styles. Any other index leaves hatchstyle_path at its
                    ' default, Horizontal.
                    Select Case frmHatchFill.ListBoxHatchPattern.SelectedIndex
                        Case 0 : hatchstyle_path = Drawing2D.HatchStyle.Cross
                        Case 1 : hatchstyle_path = Drawing2D.HatchStyle.LightHorizontal
                        Case 2 : hatchstyle_path = Drawing2D.HatchStyle.LightVertical
                        Case 3 : hatchstyle_path = Drawing2D.HatchStyle.ForwardDiagonal
                        Case 4 : hatchstyle_path = Drawing2D.HatchStyle.BackwardDiagonal
                    End Select
                    ' Hatch lines use the chosen colour for hatchfillselect and drawcolor
                    ' otherwise. The white background stays opaque.
                    Using hatchbrush As New Drawing2D.HatchBrush(hatchstyle_path, If(meth = "hatchfillselect", fillcolor_path, drawcolor), Color.White)
                        g_path.FillPath(hatchbrush, pth2)
                    End Using
                    ' Without a border the outline below is drawn in white instead of being
                    ' skipped.
                    If Not frmHatchFill.CheckBoxHatchDrawBorder.Checked Then
                        pen.Width = 0
                        pen.Color = Color.White
                    End If
                End If
            End If
            ' The outline is drawn in every mode, on top of any fill.
            g_path.DrawPath(pen, pth2)

            destbmp.MakeTransparent(almostwhite)

            previouspict = currentpict
            Dim i3 As Integer
            ' The first empty slot becomes currentpict. If all 1000 are filled, currentpict keeps
            ' its value and that slot is overwritten.
            For i3 = 0 To 999
                If bmp_insert(i3) Is Nothing Then
                    currentpict = i3
                    Exit For
                End If
            Next

            ' A clone is stored because destbmp is disposed just below.
            bmp_insert(currentpict) = destbmp.Clone
            ' 192 dpi pairs with conversion = 2: the overlay holds twice the pixels of the path.
            ' rotateperline sizes its box by displayratio(192) = 2, so a 240-pixel-wide bitmap shows
            ' 120 wide.
            bmp_insert(currentpict).SetResolution(192, 192)

            If Not destbmp Is Nothing Then destbmp.Dispose() : destbmp = Nothing
            g_path.Dispose()
            pen.Dispose()

            ' wininfo column 4 tags the overlay as a path or an arrow path. Column 7 holds "0" for
            ' hatched paths and "1" otherwise.
            If meth = "arrow" Then
                wininfo(currentpict, 4) = "path_arrow"
            Else
                wininfo(currentpict, 4) = "path"
            End If
            wininfo(currentpict, 5) = "0"
            wininfo(currentpict, 6) = "0"
            If hatchfill Then
                wininfo(currentpict, 7) = "0"
            Else
                wininfo(currentpict, 7) = "1"
            End If

            ' The box is placed at the path's top-left less the 10-unit margin, so at half size
            ' the overlay lines up with where the path was drawn.
            createpicturebox(offx - 10, offy - 10)

            If Not meth.IndexOf("fill") = -1 Then
                SFillPath(currentpict) = True
            Else
                SFillPath(currentpict) = False
            End If
            ' The path's fill, closure, offset and shape are kept per slot beside the bitmap.
            SClosePath(currentpict) = pathclosed
            SPathOffset(currentpict).X = offx - 10
            SPathOffset(currentpict).Y = offy - 10
            ' A clone is stored because pth2 is disposed below.
            PathsCollection(currentpict) = DirectCast(pth2.Clone(), Drawing2D.GraphicsPath)
            If Not hatchfill Then
                SPen(currentpict) = New Pen(drawcolor, linethickness)
                SBrush(currentpict) = New SolidBrush(fillcolor_path)
            Else
                If frmHatchFill.CheckBoxHatchDrawBorder.Checked Then
                    SPen(currentpict) = New Pen(drawcolor, linethickness)
                Else
                    SPen(currentpict) = New Pen(Color.White, 1)
                End If
                SHatch(currentpict) = True
                If meth = "hatchfillselect" Then
                    ' The stored hatch brush uses almostwhite as its background, unlike the white
                    ' used when rendering above.
                    SBrushHatch(currentpict) = New Drawing2D.HatchBrush(hatchstyle_path, fillcolor_path, almostwhite)
                    SBrush(currentpict) = New SolidBrush(fillcolor_path)
                Else
                    SBrushHatch(currentpict) = New Drawing2D.HatchBrush(hatchstyle_path, drawcolor, almostwhite)
                    SBrush(currentpict) = New SolidBrush(drawcolor)
                End If
            End If


            ' pth2 is released and set to Nothing, so the next path needs a new GraphicsPath.
            pth2.Dispose()
            pth2 = Nothing

            draw = ""
            colorbuttons()

        Catch ex As Exception
            ' Any failure, such as pth2 being Nothing, beeps and leaves draw unchanged.
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Each Finish Path menu item passes the meth value that completepath2 checks.
    ''' </summary>
    Private Sub FinishPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathToolStripMenuItem.Click
        completepath2("")
    End Sub

    ''' <summary>
    ''' The arrow variant needs at least two points in the path.
    ''' </summary>
    Private Sub FinishPathWithArrowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathWithArrowToolStripMenuItem.Click
        completepath2("arrow")
    End Sub

    Private Sub FinishPathColorFillToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathColorFillToolStripMenuItem.Click
        completepath2("fillcolor")
    End Sub

    Private Sub FinishPathColorFillSelectColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathColorFillSelectColorToolStripMenuItem.Click
        completepath2("fillcolorselect")
    End Sub

    Private Sub FinishPathHatchFillToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathHatchFillToolStripMenuItem.Click
        completepath2("hatchfill")
    End Sub

    Private Sub FinishPathHatchFillSelectColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishPathHatchFillSelectColorToolStripMenuItem.Click
        completepath2("hatchfillselect")
    End Sub

    ''' <summary>
    ''' Cancel only repaints, resets the cursor and clears the mode. pth2 is left as it is.
    ''' </summary>
    Private Sub CancelPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelPathToolStripMenuItem.Click
        PictureBox1.Refresh()
        PictureBox1.Cursor = Cursors.Default
        draw = ""
        colorbuttons()
    End Sub

    ''' <summary>
    ''' A double-click on the page while a tool cursor is showing calls setpointer.
    ''' </summary>
    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        If PictureBox1.Cursor <> Cursors.Default Then setpointer()
    End Sub

    ''' <summary>
    ''' Clicking the group box or the form itself while a tool cursor is showing also calls
    ''' setpointer.
    ''' </summary>
    Private Sub GroupBox5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox5.Click, MyBase.Click
        If PictureBox1.Cursor <> Cursors.Default Then setpointer()
    End Sub

    Private Sub LinkLabelPDFMarkup_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelPDFMarkup.LinkClicked
        ' Any pending path is finished before the message box is shown.
        If draw = "path" Then completepath2("")
        Dim str As String = "For markup of PDF files, please use the 'PDF Markup' or 'PDF Complete' program." & vbCrLf & vbCrLf
        str &= "www.pdf-tools.example. "
        MessageBox.Show(str, "PDF Markup", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
