''' <summary>
''' Each of the three buttons stores its choice in the form's Tag ("Append", "Overwrite", or an
''' empty string for cancel) and then closes the form, so the choice can be read from Tag after
''' closing.
''' </summary>
Public Class FormSave

    Private Sub ButtonAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAppend.Click
        Me.Tag = "Append"
        Me.Close()
    End Sub

    Private Sub Overwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOverwrite.Click
        Me.Tag = "Overwrite"
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Tag = ""
        Me.Close()
    End Sub

End Class
