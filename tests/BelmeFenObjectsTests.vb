Imports Xunit
Imports BelmeFen

''' <summary>Inserted objects and what can be done to an object.</summary>
Partial Public Class BelmeFenTests

    ''' <summary>
    ''' Casts whatever Field returns for this name on the form to T; CType throws an
    ''' InvalidCastException when the value is of another type, while Nothing comes back as Nothing.
    ''' </summary>
    Private Function Dialog(Of T)(ByVal name As String) As T
        Return CType(Field(form, name), T)
    End Function

    ''' <summary>True when some pixel of the page inside the object's picture (in page pixels) is dark.</summary>
    Private Function DarkUnder(ByVal area As Rectangle) As Boolean
        ' Screen coordinates are doubled to page pixels, the same factor used throughout these
        ' tests; an object at screen x 30 to 70 is scanned over page columns 60 to 139, since
        ' Right is exclusive.
        For x As Integer = area.Left * 2 To area.Right * 2 - 1
            For y As Integer = area.Top * 2 To area.Bottom * 2 - 1
                ' The size checks keep GetPixel inside the page when an object reaches past its
                ' edge; one pixel under brightness 0.4 anywhere in the rectangle is enough for
                ' True.
                If x < ip.Width AndAlso y < ip.Height AndAlso ip.GetPixel(x, y).GetBrightness() < 0.4 Then Return True
            Next
        Next
        ' Also False for an empty rectangle, where the loops run zero times.
        Return False
    End Function

    <Fact>
    Public Sub TextGoesOnThePageWithASpecialCharacter()
        WhitePage()
        form.ButtonDrawText.PerformClick()
        Dim text As FormText = Dialog(Of FormText)("frmText")
        Assert.True(text.Visible)
        text.TextBox1.Text = "HELLO "
        ' The caret goes after the six characters of "HELLO ", so the character chosen in the
        ' nested dialog is added at the end, giving the seven-character text asserted below.
        text.TextBox1.SelectionStart = 6
        Answering(Sub() text.ButtonSpecialCharacters.PerformClick(), Function(d)
                                                                        ' The first entry of the special-character list is
                                                                        ' selected before that dialog's OK is clicked.
                                                                        Dim chars As ListBox = All(d).OfType(Of ListBox)().First()
                                                                        chars.SelectedIndex = 0
                                                                        Return Click(d, "OK")
                                                                    End Function)
        Assert.Equal("HELLO ©", text.TextBox1.Text)
        text.ButtonOK.PerformClick()
        ' Column 4 of the object's wininfo row tells object kinds apart: text and balloons are
        ' checked for "bmp1", stamps for "bmp8" and a file image for "bmp".
        Assert.Equal("bmp1", wininfo(currentpict, 4))
        ' The screen bounds are taken before Commit and then scanned on the merged page, where the
        ' text must have left dark pixels.
        Dim area As Rectangle = pict(currentpict).Bounds
        Commit()
        Assert.True(DarkUnder(area))
        ' On a 50 dpi page, two screen pixels show each pixel of the text.
        resolution = New Size(50, 50)
        ' A fresh one-page white TIFF at the new resolution replaces the page; MakeTiff picks a
        ' new file name, so the earlier file stays untouched.
        form.openfile(MakeTiff(Color.White))
        form.ButtonDrawText.PerformClick()
        ' The text form fetched earlier is used again without a new lookup, so this line depends
        ' on the button showing that same form instance.
        text.ButtonOK.PerformClick()
        ' On a 50 dpi page the box is about twice the bitmap's width; the range 1.9 to 2.2 leaves
        ' room for rounding of the box size.
        Assert.InRange(pict(currentpict).Width / bmp_insert(currentpict).Width, 1.9, 2.2)
        form.RotateObject90DegreesClockwiseToolStripMenuItem.PerformClick()
        ' A 90-degree turn swaps width and height, so the same factor is checked on the height.
        Assert.InRange(pict(currentpict).Height / bmp_insert(currentpict).Height, 1.9, 2.2)
    End Sub

    <Fact>
    Public Sub StampPutsItsTextOnThePageWithTheDateForItsPlaceholder()
        WhitePage()
        form.ButtonDrawStamp.PerformClick()
        Dim stamp As FormStamp = Dialog(Of FormStamp)("frmStamp")
        Assert.Equal("APPROVED", stamp.ComboBoxText.Items(1))
        Dim widths As New List(Of Integer)
        For Each text As String In {"R[Q]", "R[D]"}
            form.ButtonDrawStamp.PerformClick()
            ' Clearing the selection first leaves only the typed text in the combo box, so each
            ' pass stamps "R[Q]" or "R[D]" rather than a list entry.
            stamp.ComboBoxText.SelectedIndex = -1
            stamp.ComboBoxText.Text = text
            stamp.ButtonOK.PerformClick()
            ' Widths are stored in the order Q then D; the assertion below subtracts the first
            ' from the second.
            widths.Add(bmp_insert(currentpict).Width)
        Next
        ' A short date is several characters wider than a three-character text that is no placeholder.
        Assert.InRange(widths(1) - widths(0), 60, 2000)
        ' After the loop currentpict points at the second stamp, so this checks the "R[D]" object.
        Assert.Equal("bmp8", wininfo(currentpict, 4))
    End Sub

    <Fact>
    Public Sub BalloonPutsItsTextInsideAnOutline()
        WhitePage()
        form.ButtonDrawBallon.PerformClick()
        Dim balloon As FormBalloon = Dialog(Of FormBalloon)("frmBalloon")
        balloon.TextBox1.Text = "Note"
        balloon.ButtonOK.PerformClick()
        Assert.Equal("bmp1", wininfo(currentpict, 4))
        ' As in the text test, the bounds taken before Commit are scanned on the merged page for a
        ' dark pixel from the balloon's word or outline.
        Dim area As Rectangle = pict(currentpict).Bounds
        Commit()
        Assert.True(DarkUnder(area))
    End Sub

    <Fact>
    Public Sub ImageFromAFileGoesOnThePageAtItsOwnSize()
        WhitePage()
        ' The PNG is written into the per-test folder, which Dispose removes with everything in
        ' it.
        Dim file As String = IO.Path.Combine(folder, "red.png")
        Dim red As New Bitmap(50, 30)
        Using g As Graphics = Graphics.FromImage(red)
            g.Clear(Color.Red)
        End Using
        red.Save(file, Imaging.ImageFormat.Png)
        form.ButtonDrawImage.PerformClick()
        Dim image As FormImage = Dialog(Of FormImage)("frmImage")
        ' The image form's own OpenFileDialog is pointed at the test folder before its file button
        ' opens it.
        image.OpenFileDialog1.InitialDirectory = folder
        Answering(Sub() image.ButtonFile.PerformClick(), Function(d) AnswerFileDialog(d, file, 1, "Open"))
        Assert.Equal("bmp", wininfo(currentpict, 4))
        Dim area As Rectangle = pict(currentpict).Bounds
        Commit()
        ' 50 x 30 pixels at 96 dpi are about 104 x 62 pixels of the 200 dpi page.
        Assert.True(Same(Color.Red, ip.GetPixel(area.Left * 2 + 100, area.Top * 2 + 60)))
        ' Offsets (100, 60) fall inside the roughly 104 x 62 red area, while (110, 70) lies past
        ' both its width and its height, so that point must still be white page.
        Assert.True(Same(Color.White, ip.GetPixel(area.Left * 2 + 110, area.Top * 2 + 70)))
    End Sub

    <Fact>
    Public Sub AClipboardImageThatCannotBeReadHereGivesAMessage()
        WhitePage()
        Dim file As String = IO.Path.Combine(folder, "clip.png")
        Dim picture As New Bitmap(20, 20)
        picture.Save(file, Imaging.ImageFormat.Png)
        ' Another program's PNG, which Mono's Clipboard.GetImage cannot read.
        Dim xclip As Process = Process.Start(New ProcessStartInfo("xclip", "-quiet -selection clipboard -t image/png -i """ & file & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            ' Waits a second so the started process has put the PNG on the clipboard before the
            ' image form asks for it.
            Threading.Thread.Sleep(1000)
            form.ButtonDrawImage.PerformClick()
            Dim image As FormImage = Dialog(Of FormImage)("frmImage")
            ' Messages returns each box as "title: text", so the box must be titled Image and its
            ' text must begin with this sentence.
            Assert.StartsWith("Image: Cannot read the image on the clipboard.", Messages(Sub() image.ButtonClipboard.PerformClick()))
        Finally
            ' Runs even when the assertion fails, so the started clipboard process does not
            ' outlive the test.
            xclip.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Calls Control's protected OnMouseDown and OnMouseUp through reflection on the current
    ''' object's picture box, pressing at (5, 5) inside the box and releasing at (5 + dx, 5 + dy);
    ''' DragObject(50, 30) releases at (55, 35).
    ''' </summary>
    Private Sub DragObject(ByVal dx As Integer, ByVal dy As Integer)
        Dim p As PictureBox = pict(currentpict)
        For Each e As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(e, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5 + If(e = "OnMouseUp", dx, 0), 5 + If(e = "OnMouseUp", dy, 0), 0)})
        Next
    End Sub

    <Fact>
    Public Sub AnObjectDraggedMovesAndTheCommittedPageShowsIt()
        WhitePage()
        AddBlackObject()
        DragObject(50, 30)
        ' AddBlackObject puts the box at screen x 30, so a 50-pixel drag leaves it at 80.
        Assert.Equal(80, pict(currentpict).Left)
        Commit()
        ' The moved object starts at page (160, 100), twice screen (80, 50); each point is 20 page
        ' pixels inside a corner, the second inside the spot the object left at page (60, 40).
        Assert.True(Same(Color.Black, ip.GetPixel(160 + 20, 100 + 20)))
        Assert.True(Same(Color.White, ip.GetPixel(60 + 20, 40 + 20)))
    End Sub

    <Fact>
    Public Sub DeleteFreesTheSlotFromTheButtonAndTheObjectMenu()
        WhitePage()
        AddBlackObject()
        form.ButtonDelete.PerformClick()
        ' Delete must empty the slot's bitmap and type column; the picture box stays but is
        ' disabled.
        Assert.Null(bmp_insert(0))
        Assert.Equal("", wininfo(0, 4))
        Assert.False(pict(0).Enabled)
        ' AddBlackObject always reuses slot 0, so the freed slot is filled again before the object
        ' menu's Delete is tried.
        AddBlackObject()
        ' A right-button press at (5, 5) inside the picture box precedes the menu click, as a
        ' right click on the object would.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pict(0), New Object() {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
        form.DeleteObjectToolStripMenuItem.PerformClick()
        Assert.Null(bmp_insert(0))
    End Sub

    <Fact>
    Public Sub SendToBackPutsTheObjectUnderTheOthersAndClrDropsThemAll()
        WhitePage()
        form.ButtonDrawRedact.PerformClick()
        ' Three redaction rectangles in screen pixels: 20 to 60 square, 80 to 120 square, and 140
        ' to 180 by 20 to 60.
        Drag(20, 20, 60, 60)
        Drag(80, 80, 120, 120)
        Drag(140, 20, 180, 60)
        form.ButtonPointer.PerformClick()
        ' (100, 100) falls inside the second rectangle and (160, 40) inside the third, so each is
        ' picked with the pointer tool before being sent to the back.
        ClickAt(100, 100)
        form.ButtonSendtoBack.PerformClick()
        ClickAt(160, 40)
        form.ButtonSendtoBack.PerformClick()
        ' Called directly so the layers field is rebuilt before it is read.
        form.createlayerlineup()
        Assert.Equal({"2", "1", "0"}, CType(Field(form, "layers"), String()))
        ' Clear asks for confirmation; after Yes the slots checked below are empty.
        Answering(Sub() form.ButtonClear.PerformClick(), Function(d) Click(d, "Yes"))
        Assert.Null(bmp_insert(0))
        Assert.Null(bmp_insert(1))
    End Sub

    <Fact>
    Public Sub TransparencyOkBlendsTheObjectAndCancelChangesNothing()
        WhitePage()
        AddBlackObject()
        ' Fetched before the button is clicked so the responder below can set the combo box of the
        ' dialog it answers.
        Dim transparency As FormTransparency = Dialog(Of FormTransparency)("frmTransparency")
        Answering(Sub() form.ButtonTransparency.PerformClick(), Function(d) Click(d, "Cancel"))
        ' Cancel leaves column 2 at the "0" AddBlackObject wrote.
        Assert.Equal("0", wininfo(currentpict, 2))
        Answering(Sub() form.ButtonTransparency.PerformClick(), Function(d)
                                                                    transparency.ComboBoxTransparency.Text = "50"
                                                                    Return Click(d, "OK")
                                                                End Function)
        Assert.Equal("50", wininfo(currentpict, 2))
        Assert.False(pict(currentpict).Visible)
        Assert.True(form.Enabled)
        Commit()
        Dim blended As Color = ip.GetPixel(80, 60)
        ' Page (80, 60) lies inside the object, which covers page 60 to 99 by 40 to 79; black over
        ' white at 50 gives a red channel near 255 / 2 = 128, inside 100 to 160.
        Assert.InRange(CInt(blended.R), 100, 160)
    End Sub

    <Fact>
    Public Sub RotateTurnsTheObjectAndCancelRotationLeavesIt()
        WhitePage()
        AddBlackObject()
        ' The 40 x 40 bitmap is replaced by a 40 x 20 copy so that a 90-degree turn can be told
        ' from none.
        bmp_insert(currentpict) = New Bitmap(bmp_insert(currentpict), 40, 20)
        bmp_insert(currentpict).SetResolution(192, 192)
        form.RotateObject90DegreesClockwiseToolStripMenuItem.PerformClick()
        ' 40 x 20 turned 90 degrees becomes 20 x 40; the 180-degree turn then keeps that size.
        Assert.Equal(New Size(20, 40), bmp_insert(currentpict).Size)
        form.RotateObject180DegreesUpsideToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(20, 40), bmp_insert(currentpict).Size)
        Dim before As Bitmap = bmp_insert(currentpict)
        form.RotatePerLineToolStripMenuItem.PerformClick()
        ' Cancelling after starting a turn by line must leave draw empty and keep the very same
        ' bitmap, which Assert.Same checks by reference, not by pixels.
        form.CancelRotationToolStripMenuItem.PerformClick()
        Assert.Equal("", draw)
        Assert.Same(before, bmp_insert(currentpict))
    End Sub

    ''' <summary>A bar with a black head at its right end is turned by a line drawn from the
    ''' middle of the page; the head ends up in the quadrant the line points to.</summary>
    <Theory>
    <InlineData(80, 80)>
    <InlineData(80, -80)>
    <InlineData(-80, -80)>
    <InlineData(-80, 80)>
    Public Sub RotatePerLineTurnsTheObjectTowardsTheLine(ByVal dx As Integer, ByVal dy As Integer)
        WhitePage()
        AddBlackObject()
        ' 32-bit ARGB on a transparent background, so only the 20 x 20 black head at x 80 to 99 is
        ' opaque, right of the bar's middle.
        Dim bar As New Bitmap(100, 20, Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bar)
            g.Clear(Color.Transparent)
            g.FillRectangle(Brushes.Black, 80, 0, 20, 20)
        End Using
        bar.SetResolution(192, 192)
        bmp_insert(currentpict) = bar
        form.RotatePerLineToolStripMenuItem.PerformClick()
        ' The line starts at screen (100, 75), page (200, 150), the centre of a 400 x 300 page,
        ' and ends one of four diagonal steps away.
        Drag(100, 75, 100 + dx, 75 + dy)
        Dim turned As Bitmap = bmp_insert(currentpict)
        Dim sx, sy, n As Integer
        For x As Integer = 0 To turned.Width - 1
            For y As Integer = 0 To turned.Height - 1
                ' Sums the coordinates of pixels with alpha above 128, which after the turn should
                ' still be only the head; sx / n and sy / n give its centre.
                If turned.GetPixel(x, y).A > 128 Then sx += x : sy += y : n += 1
            Next
        Next
        ' The head's centre must lie on the side of the bitmap's middle that the line points to:
        ' for dx = -80, dy = 80 that is left and below. If no pixel is opaque, n is 0, the
        ' division gives NaN and Math.Sign throws.
        Assert.Equal(Math.Sign(dx), Math.Sign(sx / n - turned.Width / 2))
        Assert.Equal(Math.Sign(dy), Math.Sign(sy / n - turned.Height / 2))
    End Sub

End Class
