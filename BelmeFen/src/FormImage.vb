''' <summary>
''' Insert an image from file or clipboard: the picture goes on the page as a "bmp" object, at its
''' own size on paper, in page pixels at 96 x factor dpi as FormText makes its objects.
''' </summary>
Public Class FormImage
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonFile As New Button With {.Text = "From File..."}
    Friend WithEvents ButtonClipboard As New Button With {.Text = "From Clipboard"}
    Friend WithEvents ButtonCancel As New Button With {.Text = "Cancel"}
    ''' <summary>
    ''' The first filter lists common image types; the second allows any file, and decoding then
    ''' decides.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As New OpenFileDialog With {.Filter = "Image Files (*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff|All Files (*.*)|*.*"}

    Public Sub New()
        Me.Controls.Add(New Label With {.Text = "Insert an image from file or clipboard", .Left = 12, .Top = 12, .Width = 270})
        ButtonFile.SetBounds(12, 40, 90, 23)
        ButtonClipboard.SetBounds(108, 40, 100, 23)
        ButtonCancel.SetBounds(214, 40, 68, 23)
        Me.Controls.AddRange(New Control() {ButtonFile, ButtonClipboard, ButtonCancel})
        Me.CancelButton = ButtonCancel
        Me.ClientSize = New Size(294, 75)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Text = "Image"
        Me.TopMost = True
    End Sub

    Private Sub ButtonFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFile.Click
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Try
            ' Reading the bytes first leaves the file unlocked, which Image.FromFile would keep
            ' open for the picture's life. The picture is disposed once insertimage has drawn it
            ' into its own bitmap.
            Using picture As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(OpenFileDialog1.FileName)))
                insertimage(picture)
            End Using
        Catch ex As Exception
            ' A read or decode failure, or one inside insertimage, only shows this message. The
            ' form stays open.
            MessageBox.Show("Cannot open " & OpenFileDialog1.FileName & ". " & ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClipboard.Click
        Dim picture As Image
        Try
            ' GetImage gives Nothing when the clipboard has no image. An exception here means the
            ' clipboard could not be read.
            picture = Clipboard.GetImage()
        Catch ex As Exception
            MessageBox.Show("Cannot read the image on the clipboard. " & ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If picture Is Nothing Then
            MessageBox.Show("The clipboard holds no image.", "Image", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            insertimage(picture)
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Hide()
    End Sub

    Sub insertimage(ByVal picture As Image)
        ' With no page loaded nothing is inserted and the form stays open.
        If ip Is Nothing Then Exit Sub
        Dim factor As Single = ip.HorizontalResolution / 100
        ' A picture that names no resolution is taken as 96 dpi.
        Dim dpi As Single = If(picture.HorizontalResolution > 0, picture.HorizontalResolution, 96)
        ' This keeps the picture's size on paper. For example, 600 pixels at 200 dpi placed on a
        ' 300 dpi page become 900 pixels. Max(1, …) keeps a very small picture at least one pixel
        ' wide and tall.
        Dim bmp As New Bitmap(Math.Max(1, CInt(picture.Width * ip.HorizontalResolution / dpi)), Math.Max(1, CInt(picture.Height * ip.HorizontalResolution / dpi)), Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Transparent parts of the picture end up white.
            g.Clear(Color.White)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(picture, 0, 0, bmp.Width, bmp.Height)
        End Using
        bmp.SetResolution(96 * factor, 96 * factor)
        ' The object is placed, like the balloon, at the page point at the top-left of the view.
        ' Its kind is "bmp".
        frmMain.newobject(bmp, "bmp", "0", "1", "1", New Point(-frmMain.PictureBox1.Left, -frmMain.PictureBox1.Top))
        Me.Hide()
    End Sub

End Class
