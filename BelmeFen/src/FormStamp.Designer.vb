<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStamp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CheckBoxUppercase As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxText As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxBlack As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSmall As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckBoxUppercase = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxText = New System.Windows.Forms.ComboBox
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBoxBlack = New System.Windows.Forms.CheckBox
        Me.CheckBoxSmall = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'CheckBoxUppercase
        '
        Me.CheckBoxUppercase.Location = New System.Drawing.Point(12, 105)
        Me.CheckBoxUppercase.Name = "CheckBoxUppercase"
        Me.CheckBoxUppercase.Size = New System.Drawing.Size(136, 22)
        Me.CheckBoxUppercase.TabIndex = 15
        Me.CheckBoxUppercase.TabStop = False
        Me.CheckBoxUppercase.Text = "Upper Case"
        '
        'ButtonOK
        '
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Location = New System.Drawing.Point(107, 154)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonOK.TabIndex = 14
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Text"
        '
        'ComboBoxText
        '
        Me.ComboBoxText.Location = New System.Drawing.Point(12, 78)
        Me.ComboBoxText.Name = "ComboBoxText"
        Me.ComboBoxText.Size = New System.Drawing.Size(191, 21)
        Me.ComboBoxText.TabIndex = 10
        Me.ComboBoxText.TabStop = False
        '
        'ButtonClose
        '
        Me.ButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonClose.Location = New System.Drawing.Point(193, 154)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 22)
        Me.ButtonClose.TabIndex = 16
        Me.ButtonClose.Text = "Cancel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Label3"
        '
        'CheckBoxBlack
        '
        Me.CheckBoxBlack.AutoSize = True
        Me.CheckBoxBlack.Location = New System.Drawing.Point(13, 130)
        Me.CheckBoxBlack.Name = "CheckBoxBlack"
        Me.CheckBoxBlack.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxBlack.TabIndex = 18
        Me.CheckBoxBlack.Text = "Black Color"
        Me.CheckBoxBlack.UseVisualStyleBackColor = True
        '
        'CheckBoxSmall
        '
        Me.CheckBoxSmall.AutoSize = True
        Me.CheckBoxSmall.Location = New System.Drawing.Point(122, 108)
        Me.CheckBoxSmall.Name = "CheckBoxSmall"
        Me.CheckBoxSmall.Size = New System.Drawing.Size(74, 17)
        Me.CheckBoxSmall.TabIndex = 19
        Me.CheckBoxSmall.Text = "Small Size"
        Me.CheckBoxSmall.UseVisualStyleBackColor = True
        '
        'FormStamp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(285, 190)
        Me.Controls.Add(Me.CheckBoxSmall)
        Me.Controls.Add(Me.CheckBoxBlack)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.CheckBoxUppercase)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormStamp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Insert Rubber Stamp"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
