' Builds a rubber-stamp image from text picked or typed in a combo box and passes it to the main
' form as a new inserted picture. Load fills the list from the semicolon-separated stamp_defaults
' after a leading "[None]" entry and restores the earlier choice. OK expands the text tokens and
' sizes an Impact font to the text length. It then draws a rounded frame and centred text on a
' white bitmap, makes white transparent, stores a clone in the first free bmp_insert slot and
' calls frmMain.createpicturebox. Both buttons only hide the form, so selectedtext is kept between
' uses.
Option Explicit On
Option Strict On

Imports O2S.Components.PDF4NET.IStandardFonts.StandardFont
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET

Public Class FormStamp

    ''' <summary>
    ''' Index of the stamp chosen last from this instance; 0 means none yet, since index 0 is
    ''' "[None]".
    ''' </summary>
    Private selectedtext As Integer = 0

    Private Sub FormStamp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Insert Rubber Stamp"
        Me.Width = 286
        Me.Height = 208
        Me.Left = frmMain.Panel1.Left + 24
        ComboBoxText.Items.Clear()

        Dim strItems() As String
        Dim index As Integer
        strItems = stamp_defaults.Split(";"c)
        ComboBoxText.Items.Add("[None]")
        For index = 0 To strItems.GetUpperBound(0)
            ComboBoxText.Items.Add(strItems(index))
        Next

        ' With no choice of its own yet, the shared laststamp is used; the bound check below skips
        ' the selection if the list from Setup has since shrunk.
        If selectedtext = 0 And laststamp > 0 Then selectedtext = laststamp
        If selectedtext <= (ComboBoxText.Items.Count - 1) Then ComboBoxText.SelectedIndex = selectedtext


        Dim tmp As String = "Select an item from the list or type in your own text." & ControlChars.CrLf
        tmp = tmp & "Additional items can be added to the list in Setup." & ControlChars.CrLf
        tmp = tmp & "The transparency factor can be specified in Setup."
        Label3.Text = tmp
        TopMost = True
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim bmp As System.Drawing.Bitmap
        Dim txt As String
        Dim k As Integer
        Dim columns As Integer
        Dim rows As Integer
        Dim rc As System.Drawing.Rectangle

        ' Rejecting empty text here also keeps txt.Length above zero for the size divisions
        ' further down.
        If ComboBoxText.SelectedIndex = 0 Or ComboBoxText.Text = "" Then
            Exit Sub
        End If
        If ip Is Nothing Then
            Exit Sub
        End If

        Dim fact As Single
        ' Every size below scales with fact, so at 300 dpi (fact 3) the stamp is three times as
        ' many pixels across as at 100 dpi.
        fact = ip.HorizontalResolution / 100
        If currentpict >= 0 Then pict(currentpict).Visible = False

        txt = ComboBoxText.Text

        ' Only the first date token form found is replaced, while both newline forms are replaced
        ' on their own.
        If txt.IndexOf("[") <> -1 Then
            If txt.IndexOf("[D]") <> -1 Then
                txt = txt.Replace("[D]", Format(Now, "Short Date"))
            ElseIf txt.IndexOf("[DD]") <> -1 Then
                txt = txt.Replace("[DD]", Format(Now, "dd MMM yyyy"))
            ElseIf txt.IndexOf("[d]") <> -1 Then
                txt = txt.Replace("[d]", Format(Now, "Short Date"))
            ElseIf txt.IndexOf("[dd]") <> -1 Then
                txt = txt.Replace("[dd]", Format(Now, "dd MMM yyyy"))
            End If

            If txt.IndexOf("[NL]") <> -1 Then txt = txt.Replace("[NL]", vbCrLf)
            If txt.IndexOf("[nl]") <> -1 Then txt = txt.Replace("[nl]", vbCrLf)
        End If

        If CheckBoxUppercase.Checked Then
            txt = txt.ToUpper
        End If

        Dim p As System.Drawing.Pen
        Dim path As System.Drawing.Drawing2D.GraphicsPath
        Dim g As System.Drawing.Graphics
        path = New System.Drawing.Drawing2D.GraphicsPath
        g = Me.CreateGraphics

        ' Longer text gets a smaller size: 12 characters give 300/12 = 25, "PAID" gives 75 and is
        ' clamped to 30, and small mode on "PAID" gives 25.
        If CheckBoxSmall.Checked Then
            k = CInt(100 / txt.Length)
        Else
            k = CInt(300 / txt.Length)
        End If
        If k > 30 Then k = 30
        If k < 15 Then k = 15

        Dim c As System.Drawing.Color
        c = System.Drawing.Color.DarkBlue

        If CheckBoxBlack.Checked Then c = System.Drawing.Color.Black

        ' Pen width is a fifth of the font size, so k 30 at fact 3 gives an 18-pixel frame and a
        ' 90-point font.
        p = New System.Drawing.Pen(c, fact * k / 5)

        Dim f As System.Drawing.Font
        f = New System.Drawing.Font("Impact", k * fact)
        Dim sf As System.Drawing.SizeF
        sf = g.MeasureString(txt, f)

        ' The extra 17*fact and 14*fact leave room for the frame, whose far corner arcs start at
        ' columns and rows and reach 6*fact beyond them.
        bmp = New System.Drawing.Bitmap(CInt(sf.Width + 17 * fact), CInt(sf.Height + 14 * fact), Imaging.PixelFormat.Format32bppArgb)
        g.Dispose()
        g = System.Drawing.Graphics.FromImage(bmp)

        columns = CInt(sf.Width + 6 * fact)
        rows = CInt(sf.Height + 3 * fact)

        g.Clear(System.Drawing.Color.White)

        rc.Width = CInt(6 * fact)
        rc.Height = CInt(6 * fact)
        rc.X = CInt(3 * fact)
        rc.Y = CInt(3 * fact)
        ' Four quarter arcs of 6*fact diameter, joined by CloseAllFigures, make the rounded
        ' rectangle.
        path.AddArc(rc, 180, 90)
        rc.X = columns
        rc.Y = CInt(3 * fact)
        path.AddArc(rc, 270, 90)
        rc.X = columns
        rc.Y = rows
        path.AddArc(rc, 0, 90)
        rc.X = CInt(3 * fact)
        rc.Y = rows
        path.AddArc(rc, 90, 90)
        path.CloseAllFigures()
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.DrawPath(p, path)

        Dim sf2 As New System.Drawing.StringFormat
        sf2.Alignment = Drawing.StringAlignment.Center

        Dim brush As New System.Drawing.SolidBrush(c)
        g.DrawString(txt, f, brush, CSng(columns / 2), 6 * fact, sf2)

        g.Dispose()
        brush.Dispose() : sf2.Dispose() : f.Dispose() : path.Dispose() : p.Dispose()

        ' The white background becomes transparent so only frame and text show; the resolution
        ' becomes 96*fact, 288 dpi at fact 3.
        bmp.MakeTransparent(System.Drawing.Color.White)
        bmp.SetResolution(96 * fact, 96 * fact)

        previouspict = currentpict
        Dim n As Integer
        ' The first empty bmp_insert entry from 0 to 999 becomes currentpict, and previouspict
        ' keeps the prior index.
        For n = 0 To 999
            If bmp_insert(n) Is Nothing Then
                currentpict = n
                Exit For
            End If
        Next
        wininfo(currentpict, 2) = CStr(TransparencyStamps)
        If CheckBoxBlack.Checked Then
            wininfo(currentpict, 4) = "bmp1"
        Else
            wininfo(currentpict, 4) = "bmp8"
        End If
        wininfo(currentpict, 5) = "0"
        wininfo(currentpict, 6) = "0"
        wininfo(currentpict, 7) = "1"
        bmp_insert(currentpict) = CType(bmp.Clone, System.Drawing.Bitmap)
        If Not (bmp Is Nothing) Then
            bmp.Dispose()
            bmp = Nothing
        End If
        g.Dispose()

        ' The new picture is created only after bmp_insert and wininfo for currentpict are filled.
        frmMain.createpicturebox(-frmMain.PictureBox1.Left, -frmMain.PictureBox1.Top)

        selectedtext = ComboBoxText.SelectedIndex
        laststamp = ComboBoxText.SelectedIndex
        Me.Hide()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Hide()
    End Sub
End Class
