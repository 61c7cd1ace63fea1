''' <summary>
''' Setup: which .xps files the watcher starts xPrint for, the drive it watches, and the three
''' default folders, kept in HKCU\Software\Daldanor Inc\xprint.
''' </summary>
Public Class FormSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Same key the watcher reads in its Load for XPSExtension1, XPSExtension2 and DefaultDrive,
    ''' and writes LastFile into.
    ''' </summary>
    Friend Const settingskey As String = "Software\Daldanor Inc\xprint"

    Friend WithEvents CheckBoxXPSExtension1 As New CheckBox With {.Text = "Watch every .xps file (else only *xprint.xps and x.xps)"}
    Friend WithEvents CheckBoxXPSExtension2 As New CheckBox With {.Text = "XPS extension 2"}
    ''' <summary>
    ''' One letter only; the watcher falls back to drive C for anything other than one character.
    ''' </summary>
    Friend WithEvents TextBoxDrive As New TextBox With {.MaxLength = 1}
    Friend TextBoxFolders() As TextBox = {New TextBox, New TextBox, New TextBox}
    Friend WithEvents ButtonOK As New Button With {.Text = "OK"}
    Friend WithEvents ButtonCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        ' An empty label gives a full-width field at x 12, width 400; labelled fields start at x
        ' 125, width 287, and row n sits at 12 + n * 28, so Default Folder 3 (n = 5) is at 152.
        Dim labels() As String = {"", "", "Drive to watch", "Default Folder 1", "Default Folder 2", "Default Folder 3"}
        Dim fields() As Control = {CheckBoxXPSExtension1, CheckBoxXPSExtension2, TextBoxDrive, TextBoxFolders(0), TextBoxFolders(1), TextBoxFolders(2)}
        For n As Integer = 0 To fields.Length - 1
            If labels(n) <> "" Then Me.Controls.Add(New Label With {.Text = labels(n), .Left = 12, .Top = 15 + n * 28, .Width = 110})
            fields(n).SetBounds(If(labels(n) = "", 12, 125), 12 + n * 28, If(labels(n) = "", 400, 287), 22)
            Me.Controls.Add(fields(n))
        Next
        ButtonOK.SetBounds(256, 184, 75, 23)
        ButtonCancel.SetBounds(337, 184, 75, 23)
        Me.Controls.AddRange(New Control() {ButtonOK, ButtonCancel})
        Me.AcceptButton = ButtonOK
        Me.CancelButton = ButtonCancel
        Me.ClientSize = New Size(424, 219)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Setup"

        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(settingskey)
        ' Defaults come first, so a missing key shows both boxes checked and drive C.
        CheckBoxXPSExtension1.Checked = True
        CheckBoxXPSExtension2.Checked = True
        TextBoxDrive.Text = "C"
        If Not key Is Nothing Then
            ' OK stores "True" or "False" as text, which converts implicitly back to Boolean here.
            CheckBoxXPSExtension1.Checked = key.GetValue("XPSExtension1", True)
            CheckBoxXPSExtension2.Checked = key.GetValue("XPSExtension2", True)
            TextBoxDrive.Text = key.GetValue("DefaultDrive", "C")
            For n As Integer = 0 To 2
                TextBoxFolders(n).Text = key.GetValue("DefaultFolder" & (n + 1), "")
            Next
            key.Close()
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' CreateSubKey opens the key for writing and creates it on first save.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(settingskey)
        key.SetValue("XPSExtension1", CheckBoxXPSExtension1.Checked.ToString)
        key.SetValue("XPSExtension2", CheckBoxXPSExtension2.Checked.ToString)
        ' " d " is saved as "D"; an empty box saves empty text, which the watcher turns into C.
        key.SetValue("DefaultDrive", TextBoxDrive.Text.Trim.ToUpper)
        For n As Integer = 0 To 2
            key.SetValue("DefaultFolder" & (n + 1), TextBoxFolders(n).Text.Trim)
        Next
        ' The watcher reads these values only when it loads, so a running watcher keeps its old
        ' settings until restarted.
        key.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing, leaving the registry unchanged.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
