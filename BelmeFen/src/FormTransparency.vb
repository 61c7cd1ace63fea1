Public Class FormTransparency

    Private Sub FormTransparency_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = frmMain.Panel1.Left + 24
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Tag = "OK"
        ' Closing a form shown with ShowDialog keeps it alive, so the caller can read Tag and the
        ' selection afterwards; Hide would leave the main window disabled under Mono.
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Tag = "Cancel"
        Me.Close()
    End Sub
End Class
