''' <summary>
''' Asks for the hatch pattern of a path fill; completepath2 reads ListBoxHatchPattern's index
''' (0 Cross, 1 Horizontal, 2 Vertical, 3 Forward Diagonal, 4 Backward Diagonal) and
''' CheckBoxHatchDrawBorder after the dialog closes; it stores the hatch only while Tag is "",
''' which OK leaves and Cancel changes to "Cancel".
''' </summary>
Public Class FormHatchFill
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBoxHatchPattern As New ListBox
    Friend WithEvents CheckBoxHatchDrawBorder As New CheckBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Sub New()
        ListBoxHatchPattern.Items.AddRange(New Object() {"Cross", "Horizontal", "Vertical", "Forward Diagonal", "Backward Diagonal"})
        ListBoxHatchPattern.SelectedIndex = 0
        ListBoxHatchPattern.SetBounds(12, 12, 160, 80)
        CheckBoxHatchDrawBorder.Text = "Draw Border"
        CheckBoxHatchDrawBorder.Checked = True
        CheckBoxHatchDrawBorder.SetBounds(12, 98, 160, 20)
        ButtonOK.Text = "OK"
        ButtonOK.SetBounds(12, 124, 75, 23)
        ButtonCancel.Text = "Cancel"
        ButtonCancel.SetBounds(97, 124, 75, 23)
        Me.Controls.AddRange(New Control() {ListBoxHatchPattern, CheckBoxHatchDrawBorder, ButtonOK, ButtonCancel})
        Me.AcceptButton = ButtonOK
        Me.CancelButton = ButtonCancel
        Me.ClientSize = New Size(184, 159)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Hatch Fill"
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Tag = "Cancel"
        Me.Close()
    End Sub

End Class
