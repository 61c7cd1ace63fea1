''' <summary>
''' Offers special characters; FormText inserts ListBoxChars' selected item after OK.
''' </summary>
Public Class FormSpecialCharacter
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBoxChars As New ListBox
    Friend WithEvents ButtonOK As New Button

    Public Sub New()
        ' Each character of the string becomes one list item, in string order.
        For Each c As Char In "©®™§¶°±×÷µ€£¥¢½¼¾¹²³«»•…–—‘’“”†‡‰¿¡"
            ListBoxChars.Items.Add(c.ToString)
        Next
        ' Only the list uses the 12-point font.
        ListBoxChars.Font = New Font("Microsoft Sans Serif", 12.0!)
        ListBoxChars.SetBounds(12, 12, 120, 200)
        ButtonOK.Text = "OK"
        ButtonOK.SetBounds(34, 220, 75, 23)
        Me.Controls.AddRange(New Control() {ListBoxChars, ButtonOK})
        Me.AcceptButton = ButtonOK
        Me.ClientSize = New Size(144, 255)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Special Characters"
    End Sub

    ''' <summary>
    ''' Double-clicking an item closes the form as OK does. Neither sets DialogResult or Tag, and no
    ''' item is selected until the user picks one.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click, ListBoxChars.DoubleClick
        Me.Close()
    End Sub

End Class
