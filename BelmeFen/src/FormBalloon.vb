''' <summary>
''' Balloon: the text typed here goes on the page inside a balloon outline, as an object, the way
''' FormText puts its text there.
''' </summary>
Public Class FormBalloon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is built with its settings here; the constructor below then places it and adds
    ''' it to the form.
    ''' </summary>
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True}
    Friend WithEvents ButtonOK As New Button With {.Text = "OK"}
    Friend WithEvents ButtonCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        TextBox1.SetBounds(12, 12, 260, 80)
        ButtonOK.SetBounds(116, 100, 75, 23)
        ButtonCancel.SetBounds(197, 100, 75, 23)
        Me.Controls.AddRange(New Control() {TextBox1, ButtonOK, ButtonCancel})
        Me.CancelButton = ButtonCancel
        Me.ClientSize = New Size(284, 135)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Text = "Balloon"
        Me.TopMost = True
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Nothing is made while no page image is loaded or the box holds only spaces. The form
        ' stays open then.
        If ip Is Nothing Or TextBox1.Text.Trim = "" Then Exit Sub
        ' Page pixels at 96 x factor dpi, as FormText makes its objects.
        Dim factor As Single = ip.HorizontalResolution / 100
        ' The point size grows with the page: textinsertsize 12 on a 300 dpi page (factor 3) gives
        ' a 36-point font.
        Dim font As New Font("Microsoft Sans Serif", textinsertsize * factor)
        Dim textsize As SizeF
        Using measure As Graphics = Me.CreateGraphics
            textsize = measure.MeasureString(TextBox1.Text, font)
        End Using
        ' The margin is the gap between the text and the outline, and tail is the drop of the
        ' pointer below the body. With factor 3 they are 30 and 45 pixels.
        Dim margin As Single = 10 * factor, tail As Single = 15 * factor
        Dim body As New RectangleF(1, 1, textsize.Width + 2 * margin, textsize.Height + 2 * margin)
        ' The bitmap adds the tail below the body and a few pixels of room round the outline.
        Dim bmp As New Bitmap(CInt(body.Width + 3), CInt(body.Height + tail + 3), Imaging.PixelFormat.Format32bppArgb)
        Dim outline As New Drawing2D.GraphicsPath
        ' Each corner arc is 2 × margin across, so the corner radius equals the text margin.
        Dim d As Single = 2 * margin
        ' The outline runs clockwise from the top-left corner. After the bottom-right corner it
        ' goes left along the bottom edge to the tail, whose tip lies 2 × margin from the left.
        ' The tail's left side is vertical. The bottom-left corner then closes the shape.
        outline.AddArc(body.X, body.Y, d, d, 180, 90)
        outline.AddArc(body.Right - d, body.Y, d, d, 270, 90)
        outline.AddArc(body.Right - d, body.Bottom - d, d, d, 0, 90)
        outline.AddLine(body.X + 3 * margin, body.Bottom, body.X + 2 * margin, body.Bottom + tail)
        outline.AddLine(body.X + 2 * margin, body.Bottom + tail, body.X + 2 * margin, body.Bottom)
        outline.AddArc(body.X, body.Bottom - d, d, d, 90, 90)
        outline.CloseFigure()
        Using g As Graphics = Graphics.FromImage(bmp)
            ' The area outside the outline stays transparent in the ARGB bitmap.
            g.Clear(Color.Transparent)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.FillPath(Brushes.White, outline)
            g.DrawPath(New Pen(Color.Black, factor), outline)
            g.DrawString(TextBox1.Text, font, Brushes.Black, body.X + margin, body.Y + margin)
        End Using
        ' A 300 dpi page stamps the bitmap with 288 dpi, as FormText's objects are stamped.
        bmp.SetResolution(96 * factor, 96 * factor)
        ' Negating PictureBox1's position gives the page point shown at the top-left of its
        ' container. The balloon is placed there.
        frmMain.newobject(bmp, "bmp1", "0", "1", "1", New Point(-frmMain.PictureBox1.Left, -frmMain.PictureBox1.Top))
        ' The form is hidden rather than closed, so it can be shown again.
        Me.Hide()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Hide()
    End Sub

End Class
