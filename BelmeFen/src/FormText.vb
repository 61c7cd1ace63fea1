' Collects annotation text with its colour, font, alignment, rotation and frame options, and on OK
' renders that text into a new bitmap that the main form shows as a new picture. Load restores the
' last text, text colour and font size from the shared variables defaultannotationtext,
' textinsertcolor and textinsertsize, and the colour, font and OK handlers write them back for the
' next use. ButtonOK_Click scales the font by the resolution of ip, draws onto a bitmap sized from
' MeasureString, and rotates it. It then stores the bitmap in the first empty slot of bmp_insert,
' fills wininfo for that slot and calls frmMain.createpicturebox. Close and OK hide the form
' instead of closing it, and the Edit menu items forward keystrokes through SendKeys.
Imports O2S.Components.PDF4NET.Graphics.Geometry
Imports O2S.Components.PDF4NET.Graphics



Public Class FormText
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Load replaces this instance with a new one, and ButtonSpecialCharacters_Click then reuses
    ''' that same dialog on every click.
    ''' </summary>
    Dim frmSpecialChars As New FormSpecialCharacter
    

#End Region

    Private Sub FormText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Insert Text"
        Me.Width = 531
        Me.Height = 424
        ' The form is placed 24 pixels to the right of the left edge of frmMain.Panel1.
        Me.Left = frmMain.Panel1.Left + 24

        frmSpecialChars = New FormSpecialCharacter

        ComboBoxAlignment.Items.Clear()
        ComboBoxAlignment.Items.Add("Left-Align")
        ComboBoxAlignment.Items.Add("Centered")
        ComboBoxAlignment.Items.Add("Right-Align")
        ComboBoxAlignment.SelectedIndex = 0

        ComboBoxRotation.Items.Clear()
        ComboBoxRotation.Items.Add("No Rotation")
        ComboBoxRotation.Items.Add("90 degrees Clockwise")
        ComboBoxRotation.Items.Add("90 degrees Counter-Clockwise")
        ComboBoxRotation.Items.Add("Upside")
        ComboBoxRotation.Items.Add("Other (Rotatable)")
        ComboBoxRotation.SelectedIndex = 0


        ' Only non-empty saved text overwrites the box; otherwise the text already in TextBox1
        ' stays.
        If defaultannotationtext <> "" Then TextBox1.Text = defaultannotationtext
        ' A stored colour of 0 is treated as unset and gives black; any other value is turned back
        ' into a colour from the ARGB integer saved by ButtonColorText_Click.
        If textinsertcolor = 0 Then
            LabelColorText.BackColor = System.Drawing.Color.Black
        Else
            LabelColorText.BackColor = System.Drawing.Color.FromArgb(textinsertcolor)

        End If

        ' Only the size is restored, so the family is always Microsoft Sans Serif and the style is
        ' regular each time the form loads.
        TextBox1.Font = New Font("Microsoft Sans Serif", textinsertsize)
        LabelFont.Text = TextBox1.Font.Name & "  " & TextBox1.Font.Size.ToString & "  " & TextBox1.Font.Style.ToString
        Me.TopMost = True

    End Sub

    Private Sub ButtonColorText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonColorText.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            LabelColorText.BackColor = ColorDialog1.Color
            ' Saved as an ARGB integer so Load can restore it; ButtonOK_Click reads the colour
            ' from the label, not from this variable.
            textinsertcolor = ColorDialog1.Color.ToArgb
        End If

    End Sub

    Private Sub ButtonColorBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonColorBackground.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            ' The background colour is not written to a shared variable; ButtonOK_Click reads it
            ' from this label.
            LabelColorBackground.BackColor = ColorDialog1.Color
        End If
    End Sub


    Private Sub ButtonFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFont.Click
        ' The dialog opens on the current font; only its size is persisted, in textinsertsize.
        FontDialog1.Font = TextBox1.Font
        If Me.FontDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.Font = FontDialog1.Font
            LabelFont.Text = TextBox1.Font.Name & "  " & TextBox1.Font.Size.ToString & "  " & TextBox1.Font.Style.ToString
            textinsertsize = FontDialog1.Font.Size
        End If
    End Sub

    Private Sub ComboBoxRotation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxRotation.SelectedIndexChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

 
    ''' <summary>
    ''' Renders the text only when ip exists; if ip is Nothing the click does nothing and the form
    ''' stays open.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        If ip Is Nothing Then
        Else

            ' The font is scaled so the bitmap has enough pixels for the image's resolution, e.g.
            ' 300 dpi gives factor 3, so a 12 pt font is drawn at 36 pt and the bitmap is later
            ' tagged 288 dpi.
            Dim factor As Single = (ip.HorizontalResolution / 100)
            Dim currfontsize As Single = TextBox1.Font.Size * factor
            Dim currfontstyle As FontStyle = TextBox1.Font.Style
            Dim fnt1 As Font = New Font(TextBox1.Font.Name, currfontsize, currfontstyle)

            ' This form graphics object only measures the text; it is disposed and replaced by one
            ' drawing on the bitmap.
            Dim gfx1_insert As Graphics = Me.CreateGraphics

            Try

                If currentpict >= 0 Then
                    ' The current picture is hidden before the new one is made, and stays hidden
                    ' if a later step throws.
                    pict(currentpict).Visible = False
                End If
                Dim stringsize As SizeF = gfx1_insert.MeasureString(TextBox1.Text, fnt1)

                ' The bitmap adds 5 pixels of padding to the measured size, e.g. 120.4 by 30.2
                ' becomes CInt(125.4) = 125 by CInt(35.2) = 35.
                Dim bmp_insert_temp As Bitmap = New Bitmap(CInt(stringsize.Width + 5), CInt(stringsize.Height + 5), System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                gfx1_insert.Dispose()
                gfx1_insert = Graphics.FromImage(bmp_insert_temp)
                gfx1_insert.Clear(LabelColorBackground.BackColor)

                Dim b1_insert As SolidBrush = New SolidBrush(LabelColorText.BackColor)

                Dim myStringformat1 As New StringFormat

                gfx1_insert.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

                ' The x position and alignment anchor the string at the left edge, the centre or
                ' the right edge: with width 125, Centered draws at 62.5 and Right-Align at 123.
                Select Case ComboBoxAlignment.SelectedIndex

                    Case 0

                        myStringformat1.Alignment = StringAlignment.Near
                        gfx1_insert.DrawString(TextBox1.Text, fnt1, b1_insert, 0, 0, myStringformat1)

                    Case 1

                        myStringformat1.Alignment = StringAlignment.Center
                        gfx1_insert.DrawString(TextBox1.Text, fnt1, b1_insert, CSng(bmp_insert_temp.Width / 2), 0, myStringformat1)

                    Case 2

                        myStringformat1.Alignment = StringAlignment.Far
                        gfx1_insert.DrawString(TextBox1.Text, fnt1, b1_insert, bmp_insert_temp.Width - 2, 0, myStringformat1)


                End Select

                If CheckBoxFramed.Checked Then
                    Dim mypen As Pen
                    Dim framerectangle As Rectangle
                    ' The threshold uses the scaled size, so at factor 3 a 10 pt font (30) already
                    ' gets the 4-pixel pen; the inset of 1 or 2 keeps the centred stroke inside
                    ' the bitmap.
                    If currfontsize < 25 Then
                        mypen = New Pen(LabelColorText.BackColor, 2)
                        framerectangle = New Rectangle(1, 1, bmp_insert_temp.Width - 2, bmp_insert_temp.Height - 2)
                    Else
                        mypen = New Pen(LabelColorText.BackColor, 4)
                        framerectangle = New Rectangle(2, 2, bmp_insert_temp.Width - 4, bmp_insert_temp.Height - 4)
                    End If
                    gfx1_insert.DrawRectangle(mypen, framerectangle)
                    mypen.Dispose()
                End If


                ' A 90-degree turn swaps the bitmap's width and height; "No Rotation" and "Other
                ' (Rotatable)" leave it unrotated.
                If ComboBoxRotation.SelectedIndex = 1 Then
                    bmp_insert_temp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                ElseIf ComboBoxRotation.SelectedIndex = 2 Then
                    bmp_insert_temp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                ElseIf ComboBoxRotation.SelectedIndex = 3 Then
                    bmp_insert_temp.RotateFlip(RotateFlipType.Rotate180FlipNone)
                End If

                previouspict = currentpict

                ' Picks the first Nothing slot of the 1000 in bmp_insert; if none is empty,
                ' currentpict keeps the value it had before the loop.
                For cur_pict As Integer = 0 To 999

                    If bmp_insert(cur_pict) Is Nothing Then
                        currentpict = cur_pict
                        Exit For
                    End If

                Next

                ' A clone is stored so the temporary bitmap can be disposed; MakeTransparent then
                ' makes white pixels see-through, so only a white background becomes transparent.
                bmp_insert(currentpict) = CType(bmp_insert_temp.Clone, Bitmap)
                bmp_insert(currentpict).MakeTransparent(System.Drawing.Color.White)
                bmp_insert(currentpict).SetResolution(96 * factor, 96 * factor)

                If Not bmp_insert_temp Is Nothing Then
                    bmp_insert_temp.Dispose()
                    bmp_insert_temp = Nothing
                End If

                gfx1_insert.Dispose()
                b1_insert.Dispose() : myStringformat1.Dispose() : fnt1.Dispose()

                ' The slot is tagged "bmp1" only for black text on a white background, and "bmp8"
                ' for every other colour pair.
                If LabelColorBackground.BackColor.ToArgb = System.Drawing.Color.White.ToArgb And LabelColorText.BackColor.ToArgb = System.Drawing.Color.Black.ToArgb Then
                    wininfo(currentpict, 4) = "bmp1"
                Else
                    wininfo(currentpict, 4) = "bmp8"
                End If

                wininfo(currentpict, 5) = "1"
                wininfo(currentpict, 6) = "0"
                wininfo(currentpict, 7) = "0"

                frmMain.createpicturebox(-frmMain.PictureBox1.Left, -frmMain.PictureBox1.Top)

                ' Whitespace-only text is not remembered, so the previous default survives.
                If TextBox1.Text.Trim <> "" Then defaultannotationtext = TextBox1.Text

                ' Hiding keeps the instance and its settings for the next time the form is shown.
                Me.Hide()

            Catch ex As Exception
                ' Any failure leaves the form open with its inputs so the user can retry.
                MessageBox.Show("Cannot insert the text. " & ex.Message, "Text", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

 
    Private Sub ButtonSpecialCharacters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSpecialCharacters.Click
        ' The text around the selection is captured before the dialog opens, so the chosen
        ' character replaces the selected text.
        Dim selstart, selend As Integer
        selstart = TextBox1.SelectionStart
        selend = TextBox1.SelectionStart + TextBox1.SelectionLength
        Dim textbefore, textafter As String
        textbefore = TextBox1.Text.Substring(0, selstart)
        textafter = TextBox1.Text.Substring(selend)

        frmSpecialChars.ShowDialog()
        ' If nothing is selected in the list, the text is left unchanged.
        If Not frmSpecialChars.ListBoxChars.SelectedIndex = -1 Then TextBox1.Text = textbefore & frmSpecialChars.ListBoxChars.SelectedItem & textafter

        Me.BringToFront()
    End Sub

    Private Sub FormText_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Focusing the box makes the keystrokes sent by the Edit menu land in TextBox1.
        TextBox1.Focus()
    End Sub


    Private Sub MenuItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCut.Click
        Try

            ' The keystroke goes to whichever control has focus, and any exception from SendKeys
            ' is ignored.
            SendKeys.Send("^X")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUndo.Click
        Try
            SendKeys.Send("^Z")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        Try
            SendKeys.Send("^C")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPaste.Click
        Try
            SendKeys.Send("^V")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each item is enabled from the current state when the menu opens: Undo needs
    ''' TextBox1.CanUndo, Cut and Copy need selected text, and Paste needs text on the clipboard.
    ''' </summary>
    Private Sub MenuEdit_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEdit.Popup
        If TextBox1.CanUndo Then
            MenuItemUndo.Enabled = True
        Else
            MenuItemUndo.Enabled = False
        End If
        If TextBox1.SelectedText = "" Then
            MenuItemCut.Enabled = False
            MenuItemCopy.Enabled = False
        Else
            MenuItemCut.Enabled = True
            MenuItemCopy.Enabled = True
        End If
        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
            MenuItemPaste.Enabled = True
        Else
            MenuItemPaste.Enabled = False
        End If
    End Sub


    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Hide()
    End Sub

    Private Sub ComboBoxTransparency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTransparency.SelectedIndexChanged

    End Sub

    Private Sub ButtonDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItemInsertDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemInsertDate.Click
        Try
            ' The date uses a day, abbreviated month and four-digit year pattern.
            Dim datestring As String = Format(Now(), "dd MMM yyyy")

            Dim selstart, selend As Integer
            selstart = TextBox1.SelectionStart
            selend = TextBox1.SelectionStart + TextBox1.SelectionLength

            Dim textbefore, textafter As String
            textbefore = TextBox1.Text.Substring(0, selstart)
            textafter = TextBox1.Text.Substring(selend)

            ' When it replaces a selection, the date is padded with a space on each side; at a
            ' bare caret it is inserted without padding.
            If TextBox1.SelectionLength > 0 Then datestring = " " & datestring & " "

            TextBox1.Text = textbefore & datestring & textafter

            Me.BringToFront()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub MenuItemInsertDateShort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemInsertDateShort.Click
        Try
            ' "Short Date" is the named format that follows the system's short date pattern.
            Dim datestring As String = Format(Now(), "Short Date")

            Dim selstart, selend As Integer
            selstart = TextBox1.SelectionStart
            selend = TextBox1.SelectionStart + TextBox1.SelectionLength

            Dim textbefore, textafter As String
            textbefore = TextBox1.Text.Substring(0, selstart)
            textafter = TextBox1.Text.Substring(selend)

            ' Same padding rule as MenuItemInsertDate_Click: spaces are added only when a
            ' selection is replaced.
            If TextBox1.SelectionLength > 0 Then datestring = " " & datestring & " "

            TextBox1.Text = textbefore & datestring & textafter
            Me.BringToFront()

        Catch ex As Exception
        End Try
    End Sub

End Class
