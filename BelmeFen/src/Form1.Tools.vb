Imports VB = Microsoft.VisualBasic
Imports O2S.Components.PDF4NET

Imports O2S.Components.PDF4NET.PDFFile
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Tools "

    ''' <summary>Marks the button of the active tool (draw) and shows the colour and thickness
    ''' boxes while a drawing tool is active.</summary>
    Sub colorbuttons()
        ' The two arrays are parallel, so the button at index i belongs to the mode string at
        ' index i. A new tool must be added at the same position in both. When draw is "" no entry
        ' matches, and every button goes back to normal.
        Dim tools() As Button = {ButtonDrawLine, ButtonDrawArrow, ButtonDrawFreehand, ButtonDrawHighlight, ButtonDrawRectangle, ButtonDrawEllipse, ButtonDrawBullet, ButtonDrawRedact, ButtonCopy, ButtonCrop, ButtonPathStart, ButtonRotate}
        Dim modes() As String = {"line", "arrow", "freehand", "highlight", "rectangle", "ellipse", "bullet", "redact", "copy", "crop", "path", "rotate"}
        For i As Integer = 0 To tools.Length - 1
            If modes(i) = draw Then
                tools(i).BackColor = Color.LightSkyBlue
            Else
                ' BackColor is reset first and UseVisualStyleBackColor second, so the button
                ' regains its themed look rather than staying a flat Control-coloured face.
                tools(i).BackColor = SystemColors.Control
                tools(i).UseVisualStyleBackColor = True
            End If
        Next
        ' Only the pen-based tools count as drawing here. GroupBox3 is also shown for highlight,
        ' while GroupBox4 stays hidden for it. Redact, copy, crop and rotate show neither box.
        Dim drawing As Boolean = Array.IndexOf(New String() {"line", "arrow", "freehand", "rectangle", "ellipse", "bullet", "path"}, draw) >= 0
        GroupBox3.Visible = drawing Or draw = "highlight"
        GroupBox4.Visible = drawing
    End Sub

    ''' <summary>Ends the current tool.</summary>
    Sub setpointer()
        ' An empty draw is the "no tool" state. MouseMove and MouseUp exit at once on it, and
        ' PictureBox1_Click only selects objects while it holds.
        draw = ""
        colorbuttons()
        PictureBox1.Cursor = Cursors.Default
    End Sub

#End Region

#Region " Drawing tools "

    ''' <summary>Ends a path in progress, then makes mode the tool that the page's mouse events serve.</summary>
    Sub starttool(ByVal mode As String)
        ' A path still being built is finished first. Once draw leaves "path", MouseDown stops
        ' adding segments to pth2, and the next newpath would replace it.
        If draw = "path" Then completepath2("")
        draw = mode
        colorbuttons()
        PictureBox1.Cursor = Cursors.Cross
    End Sub

    ''' <summary>A new path, with no fill or closing left over from the last one.</summary>
    Sub newpath()
        ' pth2 is shared by the path, line, shape and freehand tools. Each of them starts from a
        ' fresh GraphicsPath here or in MouseDown.
        pth2 = New GraphicsPath
        pathclosed = False
        hatchfill = False
    End Sub

    Private Sub ButtonPointer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPointer.Click
        ' Same order as starttool: finish the open path before the tool is cleared.
        If draw = "path" Then completepath2("")
        setpointer()
    End Sub

    Private Sub ButtonDrawLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawLine.Click, ButtonDrawArrow.Click, ButtonDrawFreehand.Click, ButtonDrawHighlight.Click, ButtonDrawRectangle.Click, ButtonDrawEllipse.Click, ButtonDrawBullet.Click, ButtonDrawRedact.Click, ButtonCopy.Click
        ' sender's position in buttons picks the mode at the same position in modes. For example,
        ' ButtonDrawEllipse is at index 5, which gives "ellipse". Both arrays must list the
        ' handled buttons in the same order.
        Dim buttons() As Button = {ButtonDrawLine, ButtonDrawArrow, ButtonDrawFreehand, ButtonDrawHighlight, ButtonDrawRectangle, ButtonDrawEllipse, ButtonDrawBullet, ButtonDrawRedact, ButtonCopy}
        Dim modes() As String = {"line", "arrow", "freehand", "highlight", "rectangle", "ellipse", "bullet", "redact", "copy"}
        starttool(modes(Array.IndexOf(buttons, sender)))
    End Sub

    Private Sub ButtonPathStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPathStart.Click
        ' starttool runs before newpath so an unfinished earlier path is completed before pth2 is
        ' replaced. pathpt1 = (-1,-1) means "no previous point", so the first click only records a
        ' start point.
        starttool("path")
        newpath()
        pathpt1 = New PointF(-1, -1)
    End Sub

    Private Sub ButtonSelectDrawColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectDrawColor.Click, LabelDrawColor.Click
        ' The swatch label and drawcolor change only when the dialog returns OK. Cancelling leaves
        ' both as they were.
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LabelDrawColor.BackColor = ColorDialog1.Color
            drawcolor = ColorDialog1.Color
        End If
    End Sub

    Private Sub ButtonSelectFillColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFillColor.Click, LabelFillColor.Click
        ' Same as the draw colour, but it sets fillcolor, which completepath2 gets the "fillcolor"
        ' option for.
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LabelFillColor.BackColor = ColorDialog1.Color
            fillcolor = ColorDialog1.Color
        End If
    End Sub

    Private Sub ComboBoxThickness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxThickness.SelectedIndexChanged
        ' Val reads the leading number of the text, so "3 pt" gives 3 and text without a leading
        ' number gives 0.
        linethickness = Val(ComboBoxThickness.Text)
    End Sub

    ''' <summary>The drag from pt_start to pt_end, in PictureBox1's units.</summary>
    Function dragrect() As Rectangle
        ' pt_start and pt_end are stored in screen coordinates for the reversible drawing, so they
        ' are converted back here. Min/Max normalise a drag in any direction. For example, start
        ' (50,40) and end (20,10) give X=20, Y=10, width 30, height 30.
        Dim a As Point = PictureBox1.PointToClient(pt_start), b As Point = PictureBox1.PointToClient(pt_end)
        Return Rectangle.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
    End Function

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        point2screen = PictureBox1.PointToScreen(Point.Empty)
        ' Screen coordinates are kept because ControlPaint.DrawReversibleLine and
        ' DrawReversibleFrame work on the screen, not on the control.
        pt_start = PictureBox1.PointToScreen(e.Location)
        pt_end = pt_start
        If draw = "path" Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' In path mode a right click opens the path menu instead of adding a point.
                ContextMenuStripPath.Show(PictureBox1, e.Location)
            Else
                ' A left click adds a segment from the previous click to this one. It also draws
                ' that segment straight onto the control's surface as a temporary preview, which
                ' the next Refresh wipes.
                If pathpt1.X >= 0 Then
                    pth2.AddLine(pathpt1, e.Location)
                    Using g As System.Drawing.Graphics = PictureBox1.CreateGraphics
                        g.DrawLine(New Pen(drawcolor, linethickness), pathpt1, e.Location)
                    End Using
                End If
                pathpt1 = e.Location
            End If
        ElseIf draw = "freehand" Then
            ' A freehand stroke starts a new pth2. The surface in g_freehand stays open across
            ' MouseMove calls until MouseUp disposes it.
            pth2 = New GraphicsPath
            pointfreehand = e.Location
            g_freehand = PictureBox1.CreateGraphics
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Only left-button drags with a tool active are tracked. Path and bullet take single
        ' clicks, so they get no rubber band.
        If e.Button <> Windows.Forms.MouseButtons.Left Or draw = "" Or draw = "path" Or draw = "bullet" Then Exit Sub
        If draw = "freehand" Then
            ' Guards against moves when MouseDown did not open a freehand surface.
            If g_freehand Is Nothing Then Exit Sub
            ' Each move adds one segment from the last point. The path therefore becomes a chain
            ' of short lines that completefreehand later smooths into a curve.
            pth2.AddLine(pointfreehand, e.Location)
            g_freehand.DrawLine(New Pen(drawcolor, linethickness), pointfreehand, e.Location)
            pointfreehand = e.Location
            Exit Sub
        End If
        ' The rubber band is drawn by inverting, so drawing it again at the old place erases it.
        Dim linetool As Boolean = (draw = "line" Or draw = "arrow" Or draw = "rotate")
        ' On the first move pt_end still equals pt_start and nothing has been drawn yet. From then
        ' on, the old band is drawn again to erase it before the new one is drawn.
        If pt_end <> pt_start Then
            If linetool Then ControlPaint.DrawReversibleLine(pt_start, pt_end, PictureBox1.BackColor) Else ControlPaint.DrawReversibleFrame(PictureBox1.RectangleToScreen(dragrect()), PictureBox1.BackColor, FrameStyle.Dashed)
        End If
        pt_end = PictureBox1.PointToScreen(e.Location)
        If linetool Then ControlPaint.DrawReversibleLine(pt_start, pt_end, PictureBox1.BackColor) Else ControlPaint.DrawReversibleFrame(PictureBox1.RectangleToScreen(dragrect()), PictureBox1.BackColor, FrameStyle.Dashed)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        ' Path points are handled entirely in MouseDown, so MouseUp ignores that mode.
        If e.Button <> Windows.Forms.MouseButtons.Left Or draw = "" Or draw = "path" Then Exit Sub
        pt_end = PictureBox1.PointToScreen(e.Location)
        ' The repaint clears the last rubber band and any preview lines before the finished shape
        ' is made.
        PictureBox1.Refresh()
        Dim r As Rectangle = dragrect()
        ' mode keeps the tool name because completepath2 and cropimage may clear draw during the
        ' Select.
        Dim mode As String = draw
        Select Case mode
            Case "crop"
                cropimage()
            Case "rotate"
                rotateperline()
                setpointer()
            Case "line", "arrow"
                ' A line is dropped only when the drag is under 2 pixels in both directions, so 1
                ' x 5 is kept. Rectangles and ellipses use Or and would reject that drag.
                If r.Width < 2 And r.Height < 2 Then Exit Sub
                newpath()
                ' The line starts at the press point, converted back to client units, and ends at
                ' the release point.
                pth2.AddLine(PictureBox1.PointToClient(pt_start), e.Location)
                completepath2(If(mode = "arrow", "arrow", ""))
            Case "rectangle", "ellipse"
                If r.Width < 2 Or r.Height < 2 Then Exit Sub
                newpath()
                If mode = "ellipse" Then
                    pth2.AddEllipse(r)
                ElseIf CheckBoxRoundedCorners.Checked Then
                    ' d is the corner arc size: a quarter of the shorter side, but at least 2. For
                    ' example, a 100 x 40 rectangle gives 40 \ 4 = 10. The four arcs run clockwise
                    ' from the top-left; AddArc joins them with straight edges, and CloseFigure
                    ' adds the last left edge.
                    Dim d As Integer = Math.Max(2, Math.Min(r.Width, r.Height) \ 4)
                    pth2.AddArc(r.X, r.Y, d, d, 180, 90)
                    pth2.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                    pth2.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                    pth2.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                    pth2.CloseFigure()
                Else
                    pth2.AddRectangle(r)
                End If
                ' Ellipses and rectangles each have their own fill checkbox, which decides between
                ' a filled shape and an outline.
                Dim filled As Boolean = If(mode = "ellipse", CheckBoxFillEllipse.Checked, CheckBoxFillRectangle.Checked)
                completepath2(If(filled, "fillcolor", ""))
            Case "freehand"
                If g_freehand Is Nothing Then Exit Sub
                ' The surface is disposed and set to Nothing, so stray MouseMove calls exit at its
                ' guard.
                g_freehand.Dispose()
                g_freehand = Nothing
                ' A click without movement leaves fewer than 2 points, and no object is made.
                If pth2.PointCount >= 2 Then completefreehand()
            Case "highlight"
                If r.Width < 2 Or r.Height < 2 Then Exit Sub
                ' A highlight is a solid block of highlightcolor the size of the drag at 100 dpi.
                ' It is made a new object with transparency 50, not rotatable, but with adjustable
                ' transparency.
                Dim bmp As New Bitmap(r.Width, r.Height)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    g.Clear(highlightcolor)
                End Using
                bmp.SetResolution(100, 100)
                newobject(bmp, "highlight", "50", "0", "1", r.Location)
                SBrush(currentpict) = New SolidBrush(highlightcolor)
            Case "bullet"
                ' A 6-pixel circle sits centred in a 12 x 12 bitmap. Placing it at (e.X - 6, e.Y -
                ' 6) puts the centre on the click point.
                Dim bmp As New Bitmap(12, 12)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    If CheckBoxFillBullet.Checked Then g.FillEllipse(New SolidBrush(drawcolor), 3, 3, 6, 6) Else g.DrawEllipse(New Pen(drawcolor, 1), 3, 3, 6, 6)
                End Using
                bmp.SetResolution(100, 100)
                newobject(bmp, "bullet", "0", "0", "0", New Point(e.X - 6, e.Y - 6))
                SFillPath(currentpict) = CheckBoxFillBullet.Checked
                SBrush(currentpict) = New SolidBrush(drawcolor)
                SPen(currentpict) = New Pen(drawcolor, 1)
            Case "redact"
                If r.Width < 2 Or r.Height < 2 Then Exit Sub
                ' Page pixels at 96 x factor dpi, as FormText and FormStamp make their objects.
                Dim factor As Single = ip.HorizontalResolution / 100
                Dim bmp As New Bitmap(CInt(r.Width * factor), CInt(r.Height * factor), Imaging.PixelFormat.Format24bppRgb)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    g.Clear(If(RadioButtonRedactWhite.Checked, Color.White, Color.Black))
                End Using
                bmp.SetResolution(96 * factor, 96 * factor)
                newobject(bmp, "bmp1", "0", "0", "0", r.Location)
            Case "copy"
                If r.Width < 2 Or r.Height < 2 Then Exit Sub
                ' The drag is scaled from screen units into page pixels by resolution / 100 on
                ' each axis. It is then clipped to the page so Clone stays inside ip. For example,
                ' at 300 dpi the rectangle (10,20,50,40) becomes (30,60,150,120).
                Dim x As Single = ip.HorizontalResolution / 100, y As Single = ip.VerticalResolution / 100
                Dim area As Rectangle = Rectangle.Intersect(New Rectangle(CInt(r.X * x), CInt(r.Y * y), CInt(r.Width * x), CInt(r.Height * y)), New Rectangle(Point.Empty, ip.Size))
                Dim part As Bitmap = ip.Clone(area, ip.PixelFormat)
                ' The copy keeps the page's resolution, so a paste gets the same physical size.
                part.SetResolution(ip.HorizontalResolution, ip.VerticalResolution)
                Clipboard.SetImage(part)
        End Select
        ' The tool stays on for the next shape; completepath2 and cropimage end theirs.
        If draw = "" And mode <> "crop" And mode <> "rotate" Then
            ' Restoring draw keeps the tool active for another shape. Crop and rotate are left
            ' off.
            draw = mode
            colorbuttons()
        End If
    End Sub

    ''' <summary>
    ''' Makes bmp a new object of the given kind in the lowest empty slot, at where (in PictureBox1's
    ''' units), with a transparency percent and "1" when it may rotate or set transparency.
    ''' </summary>
    Sub newobject(ByVal bmp As Bitmap, ByVal kind As String, ByVal transparency As String, ByVal mayrotate As String, ByVal maytransparency As String, ByVal where As Point)
        ' The first slot whose bitmap is Nothing is reused, including slots freed by deleteobject.
        ' The old current object is remembered in previouspict.
        previouspict = currentpict
        currentpict = Array.FindIndex(bmp_insert, Function(b) b Is Nothing)
        bmp_insert(currentpict) = bmp
        ' wininfo row per object: column 2 is the transparency percent, 4 the kind, 5 and 7 the
        ' "1"/"0" flags that PictureBox1_Click reads to enable Rotate and Transparency. Column 3
        ' is the layer value used by createlayerlineup.
        wininfo(currentpict, 2) = transparency
        wininfo(currentpict, 4) = kind
        wininfo(currentpict, 5) = mayrotate
        wininfo(currentpict, 6) = "0"
        wininfo(currentpict, 7) = maytransparency
        createpicturebox(where.X, where.Y)
    End Sub

    ''' <summary>
    ''' Turns the freehand curve in pth2 into a "freehand" object ("freehand1" in black, which keeps
    ''' a 1-bit page 1-bit), drawn as completepath2 draws a path; "Add Arrow" ends it in a head.
    ''' </summary>
    Sub completefreehand()
        ' The curve is drawn at twice scale with a 10-unit margin around its bounds. For example,
        ' bounds of 100 x 50 at (30,40) give a 240 x 140 bitmap at 192 dpi (twice 96), placed at
        ' (20,30).
        Const conversion As Single = 2.0
        Dim points() As PointF = pth2.PathPoints
        Dim bounds As RectangleF = pth2.GetBounds
        Dim pen As New Pen(drawcolor, linethickness)
        If checkboxAddArrowFreehand.Checked Then pen.CustomEndCap = New AdjustableArrowCap(4, 4)
        Dim destbmp As New Bitmap(CInt((bounds.Width + 20) * conversion), CInt((bounds.Height + 20) * conversion), Imaging.PixelFormat.Format32bppArgb)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(destbmp)
            g.Clear(almostwhite)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.ScaleTransform(conversion, conversion)
            g.TranslateTransform(10 - bounds.X, 10 - bounds.Y)
            ' DrawCurve with tension 0.5 smooths the chain of mouse segments into a spline through
            ' the same points.
            g.DrawCurve(pen, points, 0.5!)
        End Using
        ' The almostwhite background becomes transparent, so only the stroke shows over the page.
        destbmp.MakeTransparent(almostwhite)
        destbmp.SetResolution(192, 192)
        Dim offset As New Point(CInt(bounds.X) - 10, CInt(bounds.Y) - 10)
        newobject(destbmp, If(drawcolor.ToArgb = Color.Black.ToArgb, "freehand1", "freehand"), "0", "0", "1", offset)
        SPathOffset(currentpict) = offset
        ' A clone is stored because pth2 is disposed below. The last point and the pen, with any
        ' arrow cap, are kept per object too.
        PathsCollection(currentpict) = DirectCast(pth2.Clone(), GraphicsPath)
        PointsCollection(currentpict) = points(points.Length - 1)
        SPen(currentpict) = pen
        pth2.Dispose()
        pth2 = Nothing
    End Sub

    ''' <summary>
    ''' With no tool, a click on an object makes it the current one; a click on the empty page hides
    ''' the current one's frame.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        If draw <> "" Then Exit Sub
        ' pt_start was set in MouseDown, so the hit test uses the press point.
        Dim where As Point = PictureBox1.PointToClient(pt_start)
        createlayerlineup()
        ' layers runs from lowest to highest, so walking it backwards tests the topmost object
        ' first, and that object wins where objects overlap.
        For i As Integer = highestpicture To 0 Step -1
            Dim n As Integer = CInt(layers(i))
            If Not bmp_insert(n) Is Nothing AndAlso pict(n).Bounds.Contains(where) Then
                ' Only one object frame is visible at a time: the old current object's picture is
                ' hidden before the new one is shown.
                If currentpict >= 0 AndAlso currentpict <> n Then pict(currentpict).Visible = False
                previouspict = currentpict
                currentpict = n
                pict(n).Visible = True
                pict(n).BringToFront()
                ButtonRotate.Enabled = (wininfo(n, 5) = "1")
                ButtonTransparency.Enabled = (wininfo(n, 7) = "1")
                ButtonDelete.Enabled = True
                ButtonSendtoBack.Enabled = True
                PictureBox1.Refresh()
                Exit Sub
            End If
        Next
        ' A click on the empty page hides the current object's picture, but currentpict stays set.
        If currentpict >= 0 Then pict(currentpict).Visible = False
        PictureBox1.Refresh()
    End Sub

#End Region

    #Region " Objects "

    Private Sub ButtonDrawText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawText.Click
        ' Each object dialog first completes an open path, for the same reason as in starttool.
        If draw = "path" Then completepath2("")
        frmText.Show()
    End Sub

    Private Sub ButtonDrawStamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawStamp.Click
        If draw = "path" Then completepath2("")
        frmStamp.Show()
    End Sub

    Private Sub ButtonDrawBallon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawBallon.Click
        If draw = "path" Then completepath2("")
        frmBalloon.Show()
    End Sub

    Private Sub ButtonDrawImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDrawImage.Click
        If draw = "path" Then completepath2("")
        frmImage.Show()
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        deleteobject(currentpict)
    End Sub

    Private Sub ButtonTransparency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTransparency.Click
        If currentpict < 0 Then Exit Sub
        ' The 0 to 90 list in steps of 10 is filled only once. Later openings reuse it.
        If frmTransparency.ComboBoxTransparency.Items.Count = 0 Then
            For percent As Integer = 0 To 90 Step 10
                frmTransparency.ComboBoxTransparency.Items.Add(percent.ToString)
            Next
        End If
        frmTransparency.ComboBoxTransparency.Text = Val(wininfo(currentpict, 2)).ToString
        ' Tag is reset so that closing the dialog any way other than OK is seen as a cancel.
        frmTransparency.Tag = ""
        frmTransparency.ShowDialog()
        If frmTransparency.Tag <> "OK" Then Exit Sub
        ' Val normalises the typed text. For example, "35%" is stored as "35".
        wininfo(currentpict, 2) = Val(frmTransparency.ComboBoxTransparency.Text).ToString
        ' A see-through object is drawn blended by PictureBox1_Paint instead of as a control.
        If Val(wininfo(currentpict, 2)) > 0 Then pict(currentpict).Visible = False
        PictureBox1.Refresh()
    End Sub

#Region " Rotation "

    Private Sub ButtonRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRotate.Click
        ' The rotate menu opens just below the button.
        ContextMenuStrip1.Show(ButtonRotate, 0, ButtonRotate.Height)
    End Sub

    ''' <summary>Turns the current object counter-clockwise by angle degrees, as rotateperline does.</summary>
    Sub rotateobject(ByVal angle As Single)
        If currentpict < 0 OrElse bmp_insert(currentpict) Is Nothing Then Exit Sub
        ' rotateimage works on bmp_insert(currentpict), so the guard above must hold before it is
        ' called.
        bmp_insert(currentpict) = rotateimage(angle)
        Dim xreso As Single = displayratio(bmp_insert(currentpict).HorizontalResolution)
        pict(currentpict).Image = bmp_insert(currentpict)
        ' The picture's size is the new pixel size divided by displayratio of the bitmap's
        ' resolution, so a rotated bitmap keeps its on-screen scale.
        pict(currentpict).Width = bmp_insert(currentpict).Width / xreso
        pict(currentpict).Height = bmp_insert(currentpict).Height / xreso
        PictureBox1.Refresh()
    End Sub

    Private Sub RotateObject90DegreesClockwiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateObject90DegreesClockwiseToolStripMenuItem.Click
        ' 90 degrees clockwise is done as 270 degrees counter-clockwise.
        rotateobject(270)
    End Sub

    Private Sub RotateObject90DegreesCounterClockwiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateObject90DegreesCounterClockwiseToolStripMenuItem.Click
        rotateobject(90)
    End Sub

    Private Sub RotateObject180DegreesUpsideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateObject180DegreesUpsideToolStripMenuItem.Click
        rotateobject(180)
    End Sub

    Private Sub RotateObjectClockwiseSpecifyAngleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateObjectClockwiseSpecifyAngleToolStripMenuItem.Click, RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem.Click
        ' Text that is not a number, or a cancelled box, gives 0 and does nothing. A clockwise
        ' angle is turned into its counter-clockwise equivalent, so 30 becomes 330.
        Dim angle As Single = Val(InputBox("Please enter the angle in degrees.", "Rotate Object"))
        If angle = 0 Then Exit Sub
        If sender Is RotateObjectClockwiseSpecifyAngleToolStripMenuItem Then angle = 360 - angle
        rotateobject(angle)
    End Sub

    Private Sub CancelRotationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelRotationToolStripMenuItem.Click
        ' This leaves the rotate-by-line tool.
        If draw = "rotate" Then setpointer()
    End Sub

#End Region


    ''' <summary>
    ''' Deletes object n: its picture stays, hidden and disabled, and its bitmap and kind are
    ''' cleared so that every loop skips it.
    ''' </summary>
    Sub deleteobject(ByVal n As Integer)
        ' -1 means no object, so nothing is deleted.
        If n < 0 Then Exit Sub
        If Not pict(n) Is Nothing Then
            pict(n).Visible = False
            pict(n).Enabled = False
        End If
        ' Clearing the bitmap frees the slot for newobject and makes the hit test in
        ' PictureBox1_Click skip it.
        bmp_insert(n) = Nothing
        wininfo(n, 4) = ""
        ' When the current object goes, the buttons that act on it are disabled until another
        ' object is selected.
        If n = currentpict Then
            currentpict = -1
            ButtonRotate.Enabled = False
            ButtonTransparency.Enabled = False
            ButtonDelete.Enabled = False
            ButtonSendtoBack.Enabled = False
        End If
        If n = previouspict Then previouspict = -1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>Fills layers(0 To highestpicture) with the object numbers, lowest layer first.</summary>
    Sub createlayerlineup()
        ReDim layers(highestpicture)
        ' Slots are sorted by the numeric value of wininfo column 3. OrderBy is stable, so equal
        ' values keep slot order. For example, values "2","0","1" give the order 1, 2, 0.
        Dim order() As Integer = Enumerable.Range(0, highestpicture + 1).OrderBy(Function(n) Val(wininfo(n, 3))).ToArray()
        For i As Integer = 0 To highestpicture
            layers(i) = order(i).ToString
        Next
    End Sub

    ''' <summary>
    ''' The current object's bitmap turned counter-clockwise, as seen on screen, by angle degrees,
    ''' on a transparent canvas that fits it, at the same resolution.
    ''' </summary>
    Function rotateimage(ByVal angle As Single) As Bitmap
        Dim source As Bitmap = bmp_insert(currentpict)
        Dim radians As Double = angle * Math.PI / 180
        Dim cos As Double = Math.Abs(Math.Cos(radians)), sin As Double = Math.Abs(Math.Sin(radians))
        ' The canvas is the bounding box of the turned rectangle: w = W|cos| + H|sin|. For
        ' example, 100 x 50 at 30 degrees gives 86.6 + 25 → 112 wide and 50 + 43.3 → 93 high. At
        ' 90 degrees it is 50 x 100.
        Dim w As Integer = Math.Max(1, CInt(Math.Round(source.Width * cos + source.Height * sin)))
        Dim h As Integer = Math.Max(1, CInt(Math.Round(source.Width * sin + source.Height * cos)))
        Dim rotated As New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
        rotated.SetResolution(source.HorizontalResolution, source.VerticalResolution)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(rotated)
            g.Clear(Color.Transparent)
            ' Moving the origin to the canvas centre and drawing the source centred on it makes
            ' the rotation turn about the image's middle.
            g.TranslateTransform(w / 2.0!, h / 2.0!)
            ' The y axis points down on screen, so a negative angle turns counter-clockwise.
            g.RotateTransform(-angle)
            g.DrawImage(source, -source.Width / 2.0!, -source.Height / 2.0!, source.Width, source.Height)
        End Using
        Return rotated
    End Function

#End Region

End Class
