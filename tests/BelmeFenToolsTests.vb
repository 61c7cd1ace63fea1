Imports Xunit
Imports BelmeFen

''' <summary>The drawing tools: a tool button, then the mouse on PictureBox1 as a user drags.</summary>
Partial Public Class BelmeFenTests

    ''' <summary>
    ''' Calls Control's protected OnMouseDown, OnMouseMove or OnMouseUp on PictureBox1 by
    ''' reflection, so the form's own mouse handlers run as if a user had moved the mouse. Name is
    ''' the event without its "On" prefix, and each event carries one click and no wheel delta.
    ''' </summary>
    Private Sub Mouse(ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.PictureBox1, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Each drag makes one move to the midpoint, using integer division, before the end point. For
    ''' example, Drag(20, 20, 120, 20) goes down at (20,20), moves through (70,20) and (120,20),
    ''' then comes up.
    ''' </summary>
    Private Sub Drag(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse("MouseDown", x1, y1)
        Mouse("MouseMove", (x1 + x2) \ 2, (y1 + y2) \ 2)
        Mouse("MouseMove", x2, y2)
        Mouse("MouseUp", x2, y2)
    End Sub

    ''' <summary>
    ''' OnClick carries no position, so it is raised last with empty event args, after the down/up
    ''' pair at (x, y).
    ''' </summary>
    Private Sub ClickAt(ByVal x As Integer, ByVal y As Integer)
        Mouse("MouseDown", x, y)
        Mouse("MouseUp", x, y)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.PictureBox1, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>A white 400 x 300 page at 200 dpi, shown 200 x 150 on screen.</summary>
    Private Sub WhitePage()
        Start()
        form.openfile(MakeTiff(Color.White))
    End Sub

    ''' <summary>
    ''' Reads the private array field called name by reflection and returns its entry for
    ''' currentpict, the object last drawn or selected. Callers cast that entry to Pen or test it as
    ''' a Boolean.
    ''' </summary>
    Private Function Slot(ByVal name As String) As Object
        Return CType(Field(form, name), Array).GetValue(currentpict)
    End Function

    Private Sub Commit()
        form.ButtonCommit.PerformClick()
    End Sub

    <Fact>
    Public Sub ColourButtonsAndThicknessSetWhatNewShapesUse()
        WhitePage()
        form.ButtonDrawLine.PerformClick()
        Assert.True(form.GroupBox3.Visible And form.GroupBox4.Visible)
        ' The colour is preset because the answer only clicks OK, so the label and the next pen
        ' take whatever ColorDialog1 already holds.
        form.ColorDialog1.Color = Color.Red
        Answering(Sub() form.ButtonSelectDrawColor.PerformClick(), Function(d) Click(d, "OK"))
        form.ColorDialog1.Color = Color.Blue
        Answering(Sub() form.ButtonSelectFillColor.PerformClick(), Function(d) Click(d, "OK"))
        form.ComboBoxThickness.SelectedItem = "5"
        Assert.Equal(Color.Red.ToArgb, form.LabelDrawColor.BackColor.ToArgb)
        Assert.Equal(Color.Blue.ToArgb, form.LabelFillColor.BackColor.ToArgb)
        Drag(20, 20, 120, 20)
        Dim pen As Pen = Slot("SPen")
        Assert.Equal(Color.Red.ToArgb, pen.Color.ToArgb)
        Assert.Equal(5.0!, pen.Width)
    End Sub

    <Fact>
    Public Sub PointerEndsTheTool()
        WhitePage()
        form.ButtonDrawRectangle.PerformClick()
        Assert.Equal("rectangle", draw)
        Assert.Equal(Color.LightSkyBlue, form.ButtonDrawRectangle.BackColor)
        form.ButtonPointer.PerformClick()
        Assert.Equal("", draw)
        Assert.Equal(Cursors.Default, form.PictureBox1.Cursor)
    End Sub

    <Theory>
    <InlineData("ButtonDrawLine", "path")>
    <InlineData("ButtonDrawArrow", "path_arrow")>
    Public Sub LineAndArrowBecomeObjectsMergedOnCommit(ByVal button As String, ByVal kind As String)
        WhitePage()
        ' Visual Basic keeps WithEvents controls in fields whose names begin with an underscore,
        ' so "_" & button reaches the Button itself.
        CType(Field(form, "_" & button), Button).PerformClick()
        Drag(20, 50, 150, 50)
        ' Info entry 4 of the new object names its kind: "path" for a line, "path_arrow" for an
        ' arrow.
        Assert.Equal(kind, wininfo(currentpict, 4))
        ' The object's box starts up to 15 screen pixels left of the drag's start at x = 20.
        Assert.InRange(pict(currentpict).Left, 5, 20)
        Commit()
        ' The page is shown at half size, so page (150,100) lies under screen point (75,50) on the
        ' line. Page (150,140) lies 20 screen pixels below it.
        Assert.True(Same(Color.Black, ip.GetPixel(150, 100)))
        Assert.True(Same(Color.White, ip.GetPixel(150, 140)))
    End Sub

    <Fact>
    Public Sub FreehandBecomesACurveObjectWithAnArrowWhenAsked()
        WhitePage()
        form.checkboxAddArrowFreehand.Checked = True
        form.ButtonDrawFreehand.PerformClick()
        Mouse("MouseDown", 20, 20)
        For x As Integer = 30 To 120 Step 10
            ' Points run from x = 30 to 120 in steps of 10, with y = 20 + x \ 4, so x = 70 gives y
            ' = 37.
            Mouse("MouseMove", x, 20 + x \ 4)
        Next
        Mouse("MouseUp", 120, 50)
        Assert.Equal("freehand1", wininfo(currentpict, 4))
        Assert.Equal(Drawing2D.LineCap.Custom, CType(Slot("SPen"), Pen).EndCap)
        Commit()
        ' Screen point (70,37) is page point (140,74); the row below is accepted too, since the
        ' curve may land one pixel lower.
        Assert.True(Same(Color.Black, ip.GetPixel(2 * 70, 2 * (20 + 70 \ 4))) Or Same(Color.Black, ip.GetPixel(2 * 70, 2 * (20 + 70 \ 4) + 1)))
    End Sub

    <Fact>
    Public Sub HighlightIsSeeThroughAndMergedInItsColour()
        WhitePage()
        form.ButtonDrawHighlight.PerformClick()
        Assert.True(form.GroupBox3.Visible)
        form.ColorDialog1.Color = Color.Cyan
        Answering(Sub() form.ButtonSelectHighlightColor.PerformClick(), Function(d) Click(d, "OK"))
        Drag(20, 20, 100, 60)
        Assert.Equal("highlight", wininfo(currentpict, 4))
        Assert.Equal("50", wininfo(currentpict, 2))
        Assert.False(pict(currentpict).Visible)
        Commit()
        ' The drag spans page x 40 to 200 and y 40 to 120, so page (120,80) takes the chosen cyan
        ' while page (250,80) stays white.
        Assert.True(Same(Color.Cyan, ip.GetPixel(120, 80)))
        Assert.True(Same(Color.White, ip.GetPixel(250, 80)))
    End Sub

    <Fact>
    Public Sub BoxFilledRoundedAndEllipseFilled()
        WhitePage()
        ' The fill colour is read before drawing, since both shapes are expected to use whatever
        ' the label holds.
        Dim fill As Color = form.LabelFillColor.BackColor
        form.CheckBoxFillRectangle.Checked = True
        form.CheckBoxRoundedCorners.Checked = True
        form.ButtonDrawRectangle.PerformClick()
        Drag(20, 20, 100, 100)
        Assert.True(Slot("SFillPath"))
        form.CheckBoxFillEllipse.Checked = True
        form.ButtonDrawEllipse.PerformClick()
        Drag(110, 20, 190, 100)
        Assert.Equal("path", wininfo(currentpict, 4))
        Commit()
        ' Screen boxes 20–100 and 110–190 become page boxes 40–200 and 220–380, and (120,120) and
        ' (300,120) are their centres. Point (42,42) sits two pixels inside the rounded corner,
        ' and (230,50) lies inside the ellipse's bounding box but outside its curve.
        Assert.True(Same(fill, ip.GetPixel(120, 120)))
        Assert.True(Same(Color.White, ip.GetPixel(42, 42)))
        Assert.True(Same(fill, ip.GetPixel(300, 120)))
        Assert.True(Same(Color.White, ip.GetPixel(230, 50)))
    End Sub

    <Fact>
    Public Sub BulletIsPlacedByAClick()
        WhitePage()
        form.ButtonDrawBullet.PerformClick()
        ' A single click places the bullet; screen (50,50) is page (100,100), where it must show
        ' black.
        ClickAt(50, 50)
        Assert.Equal("bullet", wininfo(currentpict, 4))
        Assert.True(Slot("SFillPath"))
        Commit()
        Assert.True(Same(Color.Black, ip.GetPixel(100, 100)))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub RedactCoversTheBoxBlackOrWhite(ByVal white As Boolean)
        Start()
        form.openfile(MakeTiff(Color.Red))
        form.RadioButtonRedactWhite.Checked = white
        form.RadioButtonRedactBlack.Checked = Not white
        form.ButtonDrawRedact.PerformClick()
        Drag(20, 20, 80, 60)
        Commit()
        ' The box covers page x 40 to 160 and y 40 to 120, so (100,80) is covered and (200,80)
        ' keeps the page's red.
        Assert.True(Same(If(white, Color.White, Color.Black), ip.GetPixel(100, 80)))
        Assert.True(Same(Color.Red, ip.GetPixel(200, 80)))
    End Sub

    ''' <summary>Mono's clipboard gives its own images to other programs only, so the test can see
    ''' that an image is there but not read it back.</summary>
    <Fact>
    Public Sub CopyPutsThePagePartOnTheClipboard()
        WhitePage()
        ' Clearing the clipboard first means ContainsImage can only be True because of this copy.
        Clipboard.Clear()
        form.ButtonCopy.PerformClick()
        Drag(10, 10, 60, 40)
        Assert.True(Clipboard.ContainsImage())
    End Sub

    <Fact>
    Public Sub CropKeepsTheDraggedPartAndRefusesATinyDrag()
        WhitePage()
        Messages(Sub() form.ButtonCrop.PerformClick())
        ' A drag of 5 by 4 screen pixels, which is 10 by 8 page pixels, is refused, and the page
        ' keeps its width of 400.
        Drag(10, 10, 15, 14)
        Assert.Equal(400, ip.Width)
        Messages(Sub() form.ToolStripMenuItemCrop.PerformClick())
        ' A drag of 100 by 50 screen pixels on the half-size view crops the page to 200 by 100.
        Drag(10, 10, 110, 60)
        Assert.Equal(200, ip.Width)
        Assert.Equal(100, ip.Height)
        Assert.True(form.RestoreCurrentPageToolStripMenuItem.Enabled)
        ' A fax page of 200 x 100 dpi keeps its shape and resolution.
        resolution = New Size(200, 100)
        form.openfile(MakeTiff(Color.White))
        Messages(Sub() form.ButtonCrop.PerformClick())
        ' The same drag gives 200 by 50 here: columns still double while rows map one to one, and
        ' the page keeps its 100 dpi vertical resolution.
        Drag(10, 10, 110, 60)
        Assert.Equal(New Size(200, 50), ip.Size)
        Assert.Equal(100, CInt(ip.VerticalResolution))
    End Sub

    <Fact>
    Public Sub PathFinishedWithHatchThenAPlainPathStaysPlain()
        WhitePage()
        form.ButtonPathStart.PerformClick()
        ClickAt(20, 20)
        ClickAt(100, 20)
        ClickAt(60, 80)
        ' A right mouse-down at the last point opens ContextMenuStripPath, whose items finish the
        ' path.
        Mouse("MouseDown", 60, 80, MouseButtons.Right)
        Assert.True(form.ContextMenuStripPath.Visible)
        ' The hatch finish opens a dialog that is answered with OK, and it leaves the path closed
        ' and hatched.
        Answering(Sub() form.FinishPathHatchFillToolStripMenuItem.PerformClick(), Function(d) Click(d, "OK"))
        Dim hatched As Integer = currentpict
        Assert.True(Slot("SHatch"))
        Assert.True(Slot("SClosePath"))
        form.ButtonPathStart.PerformClick()
        ClickAt(120, 20)
        ClickAt(180, 80)
        Mouse("MouseDown", 180, 80, MouseButtons.Right)
        form.FinishPathToolStripMenuItem.PerformClick()
        ' The second path must be a new object with every fill flag off, so the hatch choice does
        ' not carry over. Finishing it also ends the tool.
        Assert.NotEqual(hatched, currentpict)
        Assert.False(Slot("SFillPath"))
        Assert.False(Slot("SClosePath"))
        Assert.False(Slot("SHatch"))
        Assert.Equal("", draw)
    End Sub

    <Fact>
    Public Sub AClickSelectsAnObjectAndTheEmptyPageHidesTheFrame()
        WhitePage()
        form.ButtonDrawRedact.PerformClick()
        Drag(10, 10, 40, 40)
        Dim first As Integer = currentpict
        Drag(100, 100, 130, 130)
        form.ButtonPointer.PerformClick()
        ' Screen (20,20) lies inside the first box, which spans 10 to 40. Screen (180,60) lies in
        ' neither box, so clicking there hides the first box's frame.
        ClickAt(20, 20)
        Assert.Equal(first, currentpict)
        Assert.True(pict(first).Visible)
        Assert.True(form.ButtonDelete.Enabled)
        ClickAt(180, 60)
        Assert.False(pict(first).Visible)
    End Sub

    <Fact>
    Public Sub RotateRefusesALineShorterThanFiftyPixels()
        WhitePage()
        form.ButtonDrawRedact.PerformClick()
        Drag(10, 10, 60, 40)
        Dim before As Bitmap = bmp_insert(currentpict)
        form.RotatePerLineToolStripMenuItem.PerformClick()
        ' This drag is 30 across and 20 down, about 36 screen pixels long, so the rotation leaves
        ' the very same bitmap in place.
        Drag(100, 100, 130, 120)
        Assert.Same(before, bmp_insert(currentpict))
    End Sub

End Class
