<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormText
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ComboBoxTransparency As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxTextColor As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxBackgroundColor As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxMakeWhiteTransparent As System.Windows.Forms.CheckBox
    Friend WithEvents LabelColorText As System.Windows.Forms.Label
    Friend WithEvents LabelColorBackground As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonColorText As System.Windows.Forms.Button
    Friend WithEvents ButtonColorBackground As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonFont As System.Windows.Forms.Button
    Friend WithEvents LabelFont As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRotation As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonSpecialCharacters As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUndo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemInsertDate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemInsertDateShort As System.Windows.Forms.MenuItem
    Friend WithEvents CheckBoxFramed As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ComboBoxTransparency = New System.Windows.Forms.ComboBox
        Me.GroupBoxTextColor = New System.Windows.Forms.GroupBox
        Me.ButtonColorText = New System.Windows.Forms.Button
        Me.LabelColorText = New System.Windows.Forms.Label
        Me.GroupBoxBackgroundColor = New System.Windows.Forms.GroupBox
        Me.ButtonColorBackground = New System.Windows.Forms.Button
        Me.LabelColorBackground = New System.Windows.Forms.Label
        Me.CheckBoxMakeWhiteTransparent = New System.Windows.Forms.CheckBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LabelFont = New System.Windows.Forms.Label
        Me.ButtonFont = New System.Windows.Forms.Button
        Me.ComboBoxAlignment = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxRotation = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonSpecialCharacters = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuEdit = New System.Windows.Forms.MenuItem
        Me.MenuItemUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItemCut = New System.Windows.Forms.MenuItem
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem
        Me.MenuItemPaste = New System.Windows.Forms.MenuItem
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.CheckBoxFramed = New System.Windows.Forms.CheckBox
        Me.MenuItemInsertDate = New System.Windows.Forms.MenuItem
        Me.MenuItemInsertDateShort = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.GroupBoxTextColor.SuspendLayout()
        Me.GroupBoxBackgroundColor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBoxTransparency
        '
        Me.ComboBoxTransparency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTransparency.Location = New System.Drawing.Point(8, 350)
        Me.ComboBoxTransparency.Name = "ComboBoxTransparency"
        Me.ComboBoxTransparency.Size = New System.Drawing.Size(160, 21)
        Me.ComboBoxTransparency.TabIndex = 0
        Me.ComboBoxTransparency.TabStop = False
        Me.ComboBoxTransparency.Visible = False
        '
        'GroupBoxTextColor
        '
        Me.GroupBoxTextColor.Controls.Add(Me.ButtonColorText)
        Me.GroupBoxTextColor.Controls.Add(Me.LabelColorText)
        Me.GroupBoxTextColor.Location = New System.Drawing.Point(330, 196)
        Me.GroupBoxTextColor.Name = "GroupBoxTextColor"
        Me.GroupBoxTextColor.Size = New System.Drawing.Size(184, 56)
        Me.GroupBoxTextColor.TabIndex = 1
        Me.GroupBoxTextColor.TabStop = False
        Me.GroupBoxTextColor.Text = "Text Color"
        '
        'ButtonColorText
        '
        Me.ButtonColorText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonColorText.Location = New System.Drawing.Point(8, 24)
        Me.ButtonColorText.Name = "ButtonColorText"
        Me.ButtonColorText.Size = New System.Drawing.Size(80, 20)
        Me.ButtonColorText.TabIndex = 1
        Me.ButtonColorText.TabStop = False
        Me.ButtonColorText.Text = "Select Color"
        '
        'LabelColorText
        '
        Me.LabelColorText.BackColor = System.Drawing.Color.Black
        Me.LabelColorText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelColorText.Location = New System.Drawing.Point(96, 24)
        Me.LabelColorText.Name = "LabelColorText"
        Me.LabelColorText.Size = New System.Drawing.Size(80, 16)
        Me.LabelColorText.TabIndex = 0
        '
        'GroupBoxBackgroundColor
        '
        Me.GroupBoxBackgroundColor.Controls.Add(Me.ButtonColorBackground)
        Me.GroupBoxBackgroundColor.Controls.Add(Me.LabelColorBackground)
        Me.GroupBoxBackgroundColor.Location = New System.Drawing.Point(330, 263)
        Me.GroupBoxBackgroundColor.Name = "GroupBoxBackgroundColor"
        Me.GroupBoxBackgroundColor.Size = New System.Drawing.Size(184, 56)
        Me.GroupBoxBackgroundColor.TabIndex = 2
        Me.GroupBoxBackgroundColor.TabStop = False
        Me.GroupBoxBackgroundColor.Text = "Background Color"
        '
        'ButtonColorBackground
        '
        Me.ButtonColorBackground.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonColorBackground.Location = New System.Drawing.Point(8, 24)
        Me.ButtonColorBackground.Name = "ButtonColorBackground"
        Me.ButtonColorBackground.Size = New System.Drawing.Size(80, 20)
        Me.ButtonColorBackground.TabIndex = 2
        Me.ButtonColorBackground.TabStop = False
        Me.ButtonColorBackground.Text = "Select Color"
        '
        'LabelColorBackground
        '
        Me.LabelColorBackground.BackColor = System.Drawing.Color.White
        Me.LabelColorBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelColorBackground.Location = New System.Drawing.Point(96, 24)
        Me.LabelColorBackground.Name = "LabelColorBackground"
        Me.LabelColorBackground.Size = New System.Drawing.Size(80, 16)
        Me.LabelColorBackground.TabIndex = 0
        '
        'CheckBoxMakeWhiteTransparent
        '
        Me.CheckBoxMakeWhiteTransparent.Location = New System.Drawing.Point(263, 329)
        Me.CheckBoxMakeWhiteTransparent.Name = "CheckBoxMakeWhiteTransparent"
        Me.CheckBoxMakeWhiteTransparent.Size = New System.Drawing.Size(168, 16)
        Me.CheckBoxMakeWhiteTransparent.TabIndex = 3
        Me.CheckBoxMakeWhiteTransparent.TabStop = False
        Me.CheckBoxMakeWhiteTransparent.Text = "Make White Transparent"
        Me.CheckBoxMakeWhiteTransparent.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelFont)
        Me.GroupBox1.Controls.Add(Me.ButtonFont)
        Me.GroupBox1.Location = New System.Drawing.Point(150, 197)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 104)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Font"
        '
        'LabelFont
        '
        Me.LabelFont.Location = New System.Drawing.Point(16, 48)
        Me.LabelFont.Name = "LabelFont"
        Me.LabelFont.Size = New System.Drawing.Size(133, 48)
        Me.LabelFont.TabIndex = 4
        '
        'ButtonFont
        '
        Me.ButtonFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonFont.Location = New System.Drawing.Point(16, 16)
        Me.ButtonFont.Name = "ButtonFont"
        Me.ButtonFont.Size = New System.Drawing.Size(80, 20)
        Me.ButtonFont.TabIndex = 3
        Me.ButtonFont.TabStop = False
        Me.ButtonFont.Text = "Select Font"
        '
        'ComboBoxAlignment
        '
        Me.ComboBoxAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAlignment.Location = New System.Drawing.Point(8, 212)
        Me.ComboBoxAlignment.Name = "ComboBoxAlignment"
        Me.ComboBoxAlignment.Size = New System.Drawing.Size(124, 21)
        Me.ComboBoxAlignment.TabIndex = 5
        Me.ComboBoxAlignment.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Text Alignment"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 331)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Transparency"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(194, 335)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Rotation"
        Me.Label3.Visible = False
        '
        'ComboBoxRotation
        '
        Me.ComboBoxRotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRotation.Location = New System.Drawing.Point(174, 350)
        Me.ComboBoxRotation.Name = "ComboBoxRotation"
        Me.ComboBoxRotation.Size = New System.Drawing.Size(160, 21)
        Me.ComboBoxRotation.TabIndex = 9
        Me.ComboBoxRotation.TabStop = False
        Me.ComboBoxRotation.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(8, 32)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(506, 136)
        Me.TextBox1.TabIndex = 10
        Me.TextBox1.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(256, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Text (not reflecting color, alignment etc.)"
        '
        'ButtonOK
        '
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Location = New System.Drawing.Point(348, 350)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 22)
        Me.ButtonOK.TabIndex = 12
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "OK"
        '
        'ButtonSpecialCharacters
        '
        Me.ButtonSpecialCharacters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonSpecialCharacters.Location = New System.Drawing.Point(8, 279)
        Me.ButtonSpecialCharacters.Name = "ButtonSpecialCharacters"
        Me.ButtonSpecialCharacters.Size = New System.Drawing.Size(124, 22)
        Me.ButtonSpecialCharacters.TabIndex = 13
        Me.ButtonSpecialCharacters.TabStop = False
        Me.ButtonSpecialCharacters.Text = "Special Characters"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuEdit})
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 0
        Me.MenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemUndo, Me.MenuItem6, Me.MenuItemCut, Me.MenuItemCopy, Me.MenuItemPaste, Me.MenuItem3, Me.MenuItemInsertDate, Me.MenuItemInsertDateShort})
        Me.MenuEdit.Text = "Edit"
        '
        'MenuItemUndo
        '
        Me.MenuItemUndo.Index = 0
        Me.MenuItemUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.MenuItemUndo.Text = "Undo"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'MenuItemCut
        '
        Me.MenuItemCut.Index = 2
        Me.MenuItemCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.MenuItemCut.Text = "Cut"
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 3
        Me.MenuItemCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.MenuItemCopy.Text = "Copy"
        '
        'MenuItemPaste
        '
        Me.MenuItemPaste.Index = 4
        Me.MenuItemPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.MenuItemPaste.Text = "Paste"
        '
        'ButtonClose
        '
        Me.ButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonClose.Location = New System.Drawing.Point(434, 350)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 22)
        Me.ButtonClose.TabIndex = 14
        Me.ButtonClose.Text = "Cancel"
        '
        'CheckBoxFramed
        '
        Me.CheckBoxFramed.Location = New System.Drawing.Point(194, 314)
        Me.CheckBoxFramed.Name = "CheckBoxFramed"
        Me.CheckBoxFramed.Size = New System.Drawing.Size(104, 16)
        Me.CheckBoxFramed.TabIndex = 15
        Me.CheckBoxFramed.Text = "Framed"
        Me.CheckBoxFramed.Visible = False
        '
        'MenuItemInsertDate
        '
        Me.MenuItemInsertDate.Index = 6
        Me.MenuItemInsertDate.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftD
        Me.MenuItemInsertDate.Text = "Insert Date (Long Format)"
        '
        'MenuItemInsertDateShort
        '
        Me.MenuItemInsertDateShort.Index = 7
        Me.MenuItemInsertDateShort.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.MenuItemInsertDateShort.Text = "Insert Date (Short Format)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'FormText
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(525, 384)
        Me.Controls.Add(Me.CheckBoxFramed)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.CheckBoxMakeWhiteTransparent)
        Me.Controls.Add(Me.ButtonSpecialCharacters)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBoxRotation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxAlignment)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxBackgroundColor)
        Me.Controls.Add(Me.GroupBoxTextColor)
        Me.Controls.Add(Me.ComboBoxTransparency)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Menu = Me.MainMenu1
        Me.Name = "FormText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Insert Text"
        Me.GroupBoxTextColor.ResumeLayout(False)
        Me.GroupBoxBackgroundColor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
