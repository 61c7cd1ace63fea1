' Lets the user place inserted bitmaps on the page as child PictureBoxes, drag them with a dashed
' outline, and paint the hidden ones onto PictureBox1 with an alpha level. It also validates and
' stores a license code and reduces a bitmap to 8-bit gray or 1-bit black and white. The arrays
' pict, bmp_insert and wininfo are indexed by currentpict. In wininfo, column 2 holds a
' transparency percent, column 3 a layer number, column 4 a type, and columns 5 and 7 button
' flags. createpicturebox needs bmp_insert(currentpict) set first, and PictureBox1_Paint needs
' createlayerlineup to fill layers before it walks them.
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Window Management"

    Private Sub PictureBoxMaster_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxMaster.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only a picture showing the hand cursor is dragged. The outline is a screen-space XOR
            ' frame and does not move the control until MouseUp.
            If pict(currentpict).Cursor = Cursors.Hand Then
                ' A reversible frame is erased by drawing it again at the same spot, so the old
                ' frame is redrawn before the rectangle moves. A width of 0 means nothing is on
                ' screen yet, because MouseUp zeroes it.
                If dragrectangle.Width > 0 Then
                    ControlPaint.DrawReversibleFrame(dragrectangle, PictureBox1.BackColor, FrameStyle.Dashed)
                End If
                Dim eposition As New Point(e.X, e.Y)
                ' dragstart is the grab point inside the picture, so subtracting it from the
                ' mouse's screen position keeps the frame's corner under the same spot of the
                ' image.
                dragrectangle.X = pict(currentpict).PointToScreen(eposition).X - dragstart.X
                dragrectangle.Y = pict(currentpict).PointToScreen(eposition).Y - dragstart.Y
                dragrectangle.Width = pict(currentpict).Width
                dragrectangle.Height = pict(currentpict).Height
                ControlPaint.DrawReversibleFrame(dragrectangle, PictureBox1.BackColor, FrameStyle.Dashed)
                ' The status bar shows the frame's corner relative to PictureBox1's origin rather
                ' than in screen coordinates.
                ToolStripStatusLabel2.Text = (dragrectangle.X - PictureBox1.PointToScreen(New Point(0, 0)).X) & "," & (dragrectangle.Y - PictureBox1.PointToScreen(New Point(0, 0)).Y)
            End If
        End If
    End Sub

    Private Sub PictureBoxMaster_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxMaster.MouseUp
        draw = ""
        colorbuttons()
        ' A picture with a transparency percent is hidden as a control, so that PictureBox1_Paint
        ' draws it blended instead.
        If wininfo(currentpict, 2) > 0 Then
            pict(currentpict).Visible = False
        End If
        If pict(currentpict).Cursor = Cursors.Hand Then
            ' e is in the picture's own coordinates, so e minus dragstart is how far the mouse
            ' moved since the press. For example, grabbing at 10,10 and releasing at 60,25 shifts
            ' the picture by 50,15.
            pict(currentpict).Left = pict(currentpict).Left + (e.X - dragstart.X)
            pict(currentpict).Top = pict(currentpict).Top + (e.Y - dragstart.Y)
            ' Refresh repaints the page, which redraws any blended pictures and clears leftover
            ' outline pixels.
            PictureBox1.Refresh()
        End If
        ' Zeroing the width tells the next MouseMove that no frame is on screen to erase.
        dragrectangle.Width = 0
        dragrectangle.Height = 0
        ToolStripStatusLabel2.Text = ""
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        Dim G As Graphics = e.Graphics
        G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        createlayerlineup()

        ' Pictures are drawn in the order stored in layers, so later entries land on top.
        For i1 = 0 To highestpicture
            Dim drawpicture As Integer = layers(i1)
            If Not pict(drawpicture) Is Nothing Then
                If pict(drawpicture).Enabled = True Then
                    ' Only disabled-free pictures that are hidden as controls are painted here.
                    ' Visible ones draw themselves as child controls on top.
                    If pict(drawpicture).Visible = False Then
                        If wininfo(drawpicture, 2) > 0 Then
                            ' The matrix scales only alpha. For example, a percent of 30 gives a
                            ' level of 0.7, so the image is drawn at 70% opacity.
                            Dim level As Single = 1 - Val(wininfo(drawpicture, 2)) / 100
                            Dim colorMatrixElements()() As Single = {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, level, 0}, New Single() {0, 0, 0, 0, 1}}

                            Dim clrMatrix As ColorMatrix
                            Dim imgAttribute As ImageAttributes

                            ' Create Clrmatrix and set the matrix
                            clrMatrix = New ColorMatrix(colorMatrixElements)
                            ' Set up a new Image Attribute
                            imgAttribute = New ImageAttributes()

                            'Set the Color Matrix in the imgAttribute
                            imgAttribute.SetColorMatrix(clrMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)

                            'Draw transparent color
                            Dim myRectangle As New Rectangle(pict(drawpicture).Left, pict(drawpicture).Top, pict(drawpicture).Width, pict(drawpicture).Height)
                            ' The whole source image is stretched into the control's bounds,
                            ' matching the StretchImage mode that createpicturebox sets.
                            G.DrawImage(pict(drawpicture).Image, myRectangle, 0, 0, pict(drawpicture).Image.Width, pict(drawpicture).Image.Height, GraphicsUnit.Pixel, imgAttribute)
                            ' ImageAttributes holds native resources, so it is disposed once per
                            ' drawn picture.
                            imgAttribute.Dispose()
                        Else
                            'Draw solid color
                            G.DrawImage(pict(drawpicture).Image, pict(drawpicture).Bounds)
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Image pixels per screen pixel at this resolution, rounded to a whole number: 300 dpi gives
    ''' 3, 96 dpi gives 1, and 200 and 250 dpi both give 2. At 50 dpi or less, where that gives 0,
    ''' the exact ratio.
    ''' </summary>
    Function displayratio(ByVal resolution As Single) As Single
        Dim ratio As Single = CInt(resolution / 100)
        ' For example, 40 dpi gives 0.4, so a 400-pixel-wide image shows 1000 wide.
        If ratio = 0 Then ratio = resolution / 100
        Return ratio
    End Function

    Sub createpicturebox(ByVal windowleft As Integer, ByVal windowtop As Integer)

        ' Only the newly created picture stays visible as a control. The previous one is hidden,
        ' and Paint draws it if it has a transparency percent.
        If previouspict >= 0 Then
            pict(previouspict).Visible = False
        End If
        no_frame = False
        ' A coordinate of 0 means no position was given, so the picture goes 50 pixels in from the
        ' main form's corner.
        If windowleft = 0 Then windowleft = frmMain.Left + 50
        If windowtop = 0 Then windowtop = frmMain.Top + 50

        windowleft = windowleft - PictureBox1.Left
        windowtop = windowtop - PictureBox1.Top

        If currentpict <> -1 Then
            ' highestpicture is the top index that the paint and change-check loops scan, so it
            ' must cover every created slot.
            highestpicture = Math.Max(highestpicture, currentpict)

            ' Each new picture gets the next value of the running layer counter as its stacking
            ' number.
            wininfo(currentpict, 3) = layer
            layer = layer + 1

            pict(currentpict) = New Windows.Forms.PictureBox

            pict(currentpict).Left = windowleft + PictureBox1.Left : pict(currentpict).Top = windowtop + PictureBox1.Top

            ' A 2400-pixel-wide image at 300 dpi shows 800 wide.
            Dim ratio As Single = displayratio(bmp_insert(currentpict).HorizontalResolution)

            ' The Single result is converted to the Integer size when it is assigned, so the
            ' displayed size is rounded.
            pict(currentpict).Width = bmp_insert(currentpict).Width / ratio
            pict(currentpict).Height = bmp_insert(currentpict).Height / ratio
            pict(currentpict).Cursor = Cursors.Hand
            pict(currentpict).BorderStyle = BorderStyle.FixedSingle
            pict(currentpict).BackColor = Color.Transparent
            pict(currentpict).SizeMode = PictureBoxSizeMode.StretchImage
            pict(currentpict).Image = bmp_insert(currentpict)
            pict(currentpict).Show()

            ' Each dynamically created picture shares the same mouse handlers, which is how
            ' dragging works for all of them.
            AddHandler pict(currentpict).MouseDown, AddressOf PictureBoxMaster_MouseDown
            AddHandler pict(currentpict).MouseUp, AddressOf PictureBoxMaster_MouseUp
            AddHandler pict(currentpict).MouseMove, AddressOf PictureBoxMaster_MouseMove

            frmMain.PictureBox1.Controls.Add(pict(currentpict))

        End If

        'ObjectProperties
        If wininfo(currentpict, 5) = "1" Then ButtonRotate.Enabled = True Else ButtonRotate.Enabled = False
        If wininfo(currentpict, 7) = "1" Then ButtonTransparency.Enabled = True Else ButtonTransparency.Enabled = False
        ButtonDelete.Enabled = True
        ButtonSendtoBack.Enabled = True

        wininfo(currentpict, 0) = windowleft - point2screen.X
        wininfo(currentpict, 1) = windowtop - point2screen.Y

        savedpage = False

        'HighLights will be hidden immediately when dropped onto the page
        If wininfo(currentpict, 4) = "highlight" Then
            ' Highlights start hidden as controls, so they appear only through the Paint handler's
            ' blended drawing.
            pict(currentpict).Hide()
        End If

        wininfo(currentpict, 1) = 0

        pict(currentpict).BringToFront()

    End Sub
    Private Sub PictureBoxMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxMaster.Click
    End Sub
    Private Sub DeleteObjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteObjectToolStripMenuItem.Click
        deleteobject(currentpict)
    End Sub

#End Region

#Region "Checklicense"

    Sub checklicense()

        Dim value_a As Integer
        Dim value_b As Integer

        ' The product name in reg selects the pair of constants used below. value_a weights the
        ' letter checksum, and value_b is the modulus for the last check.
        If reg = "Wincopy" Then
            value_a = 27
            value_b = 37
        ElseIf reg = "xPrint" Then
            value_a = 27
            value_b = 51
        Else
            value_a = 27
            value_b = 31
        End If

        ' Any exception, such as a Substring past the end of a short code or a non-numeric field,
        ' lands in the Catch block. That switches to demo mode silently and leaves licensecode as
        ' it was.
        Try
            Dim tmpcode As String = licensecode
            Dim counter1 As Integer
            Dim sum As Integer
            Dim separator As Integer
            Dim myvalue As Long
            Dim caseseed As String
            Dim verifnum As Integer
            Dim numstaken(9) As Integer

            'test if the code entered has a minimum length
            If tmpcode.Length < 12 Then
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode*.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'check if the word-length variable name is included (please always include it in the code)
            separator = tmpcode.IndexOf("-")
            ' Anything after a dash is split off, and only the part before it is checked. A dash
            ' at index 0 or 1 is not treated as a separator.
            If separator > 1 Then
                caseseed = tmpcode.Substring(separator + 1).Trim
                tmpcode = tmpcode.Substring(0, separator)
            End If

            'Get the numbers/string for verification
            counter1 = 0
            ' The first 8 characters are mapped with Asc minus 65, so "A" is 0, and each is
            ' weighted by value_a. The fourth character then has 3 times its value taken back out,
            ' and 1500 is added.
            Do Until counter1 = 7 + 1
                numstaken(counter1) = Asc(tmpcode.Substring(counter1, 1)) - 65
                sum = sum + numstaken(counter1) * value_a
                counter1 = counter1 + 1
            Loop
            sum = sum - numstaken(3) * 3
            sum = 1500 + sum

            'Check the self-checksum digits
            If tmpcode.Substring(8, 4) <> sum.ToString Then
                'If the self-checksum digits do not match, display the error message
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode**.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'Check the 3-rd security checksum digits based on the prime number selected
            myvalue = CLng(tmpcode.Substring(15, 9))

            ' The 9 digits at positions 15 to 23, taken modulo value_b, must equal the 3 digits at
            ' positions 12 to 14 minus 100.
            verifnum = tmpcode.Substring(12, 3) - 100
            If myvalue Mod value_b <> verifnum Then
                'If the 3rd security check digits do not match, diplay the error message 
                demoversion = True
                licensecode = ""
                MessageBox.Show("You have entered an incorrect license code.  System is in Demo mode***.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Demo mode is cleared only when all three checks pass.
            demoversion = False

        Catch ex As Exception

            demoversion = True

        End Try

    End Sub

#End Region

#Region "Registration Code"

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click

        Dim registryname As String
        Dim mKey1 As Microsoft.Win32.RegistryKey
        Dim mKey2 As Microsoft.Win32.RegistryKey
        Dim mkey3 As Microsoft.Win32.RegistryKey
        Dim mkey4 As Microsoft.Win32.RegistryKey

        Try

            registryname = InputBox("Please enter the Registration Code " & vbCrLf & "(exact spelling, case-sensitive).", "Registration Code")
            ' A blank entry writes nothing. Cancelling the InputBox also returns an empty string.
            If registryname.Trim <> "" Then
                ' The code is stored under the user's product key as the value "Lic". It is not
                ' validated here.
                mKey1 = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\" & reg, True)
                If Not mKey1 Is Nothing Then
                    mKey1.SetValue("Lic", registryname)
                    mKey1.Close()
                Else
                    ' When the product key is missing, the vendor and product subkeys are created
                    ' under HKCU\SOFTWARE, then the key is reopened for writing.
                    mKey2 = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
                    mKey1 = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\" & reg, True)
                    If mKey1 Is Nothing Then
                        mkey3 = mKey2.CreateSubKey("Daldanor Inc")
                        mkey4 = mkey3.CreateSubKey(reg)
                        mKey2.Close()
                        mkey3.Close()
                        mkey4.Close()
                        mKey1 = Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\" & reg, True)
                        mKey1.SetValue("Lic", registryname)
                        mKey1.Close()
                    End If
                End If
                MessageBox.Show("You need to restart the program now.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Registry errors, such as missing write access, are reported in a message instead of
            ' being thrown.
            MessageBox.Show(ex.Message, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region "Check if any changes made"

    ''' <summary>
    ''' The function reports True as soon as any slot up to highestpicture holds an inserted bitmap.
    ''' It does not compare the page with a saved copy.
    ''' </summary>
    Function haspagechanged() As Boolean

        For counter1 = 0 To highestpicture
            If (Not bmp_insert(counter1) Is Nothing) Then
                haspagechanged = True
                Exit Function
            End If
        Next

        haspagechanged = False

    End Function

#End Region
    Private Sub ButtonResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    'Reduce Color
    Function reducecolor(ByVal bmp As Bitmap, ByVal meth As Integer) As Bitmap

        'test if color 1 is changed to b/w (meth=1) if it is already bw, do nothing
        If meth = 1 And bmp.PixelFormat = Imaging.PixelFormat.Format1bppIndexed Then Return bmp

        'test if color 1 is changed to gray (meth=8) if it is already gray, do nothing
        If meth = 8 And bmp.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then Return bmp

        ' The method takes ownership of bmp: it is disposed below unless the early returns above
        ' hand it straight back.
        Dim w As Integer = bmp.Width
        Dim h As Integer = bmp.Height
        Dim rect1 As New Rectangle(0, 0, w, h)
        ' Locking as Format24bppRgb makes GDI+ supply 3 bytes per pixel whatever the source
        ' format, which the fixed w*3 row copy relies on.
        Dim bmpdata1 As BitmapData = bmp.LockBits(rect1, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
        Dim a1 As Long = bmpdata1.Scan0.ToInt64
        Dim l As Integer
        Dim spos1 As Integer
        Dim dpos1 As Integer

        'the original image is in Vimage as 24-bit RGB
        freeimage(vimage)
        ' vimage is freed and then reallocated at this size, so it always matches the current
        ' bitmap.
        l = allocimage(vimage, w, h, 24)

        'copy the original bitmap into a buffer
        Dim stride1 As Integer = bmpdata1.Stride
        Dim b1 As Long = vimage.ibuff

        For r = 0 To h - 1
            spos1 = r * stride1
            ' Rows are written in reverse, so the buffer is bottom-up: source row 0 goes to the
            ' last row. The source stride and vimage.buffwidth can differ because of row padding,
            ' so each row is offset separately.
            dpos1 = (h - r - 1) * vimage.buffwidth

            CopyData(b1 + dpos1, a1 + spos1, w * 3)
            'Array.Copy gets slower with larger buffer sizes
            'so use copydata function
        Next
        bmp.UnlockBits(bmpdata1)
        bmp.Dispose()

        'we now have some buffer copied from it

        If vimage2.buffwidth <> 0 Then freeimage(vimage2)

        ' For meth 8 the 24-bit buffer becomes an 8-bit gray image. For meth 1 it goes through a
        ' palettized 8-bit image and is then diffused to 1 bit.
        If meth = 8 Then
            'make vimage2 into 8-bit (same size as vimage) 
            l = allocimage(vimage2, w, h, 8)

            'do colorremove
            colortogray(vimage, vimage2)

            'convert buffer into Bitmap for VImage2
            bmp = Image.FromHbitmap(vimage2.hBitmap)

        ElseIf meth = 1 Then
            'ConvertToBlack using Atkinson method
            'convert original Vimage to palettized Vimage2
            'doing only for the top 16 luminic colors = 236

            'zero the buffer of vimage2
            If vimage2.buffwidth <> 0 Then freeimage(vimage2)
            l = allocimage(vimage2, w, h, 8)

            l = convertrgbtopal(235, vimage, vimage2)

            'zero the buffer of vimage3
            If vimage3.buffwidth <> 0 Then freeimage(vimage3)
            ' vimage3 holds the 1-bit result that convert8bitto1bit fills from vimage2.
            l = allocimage(vimage3, w, h, 1)
            Dim diffusion As Integer = 1
            l = convert8bitto1bit(diffusion, vimage2, vimage3)

            'convert buffer into a Bitmap for VImage3
            bmp = Image.FromHbitmap(vimage3.hBitmap)

            'so we come back with Bitmap titled bmp, with 8 bpp or 1 bpp

        End If

        Return bmp

    End Function

End Class
