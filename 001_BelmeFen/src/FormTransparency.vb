Public Class FormTransparency

    Private Sub FormTransparency_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = frmMain.Panel1.Left + 24
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Tag = "OK"
        ' Hide keeps the form alive so the caller can read Tag and the selection afterwards.
        Me.Hide()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Tag = "Cancel"
        Me.Hide()
    End Sub
End Class
