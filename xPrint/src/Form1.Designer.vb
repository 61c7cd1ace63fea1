Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabelFilename = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusSaveFilename = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LinkLabelWhich = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelExcept = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelLZW = New System.Windows.Forms.Label()
        Me.ComboBoxColorDepth = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxColorExceptPages = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LinkLabelResolution = New System.Windows.Forms.LinkLabel()
        Me.ComboBoxResolution = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenXPSFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSerializedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefaultFolder1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultFolder2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultFolder3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSaveFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonMarkup = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSetup = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelPages = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonFirstPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPreviousPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonNextPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLastPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSelectPage = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBoxPDFA = New System.Windows.Forms.CheckBox()
        Me.TextBoxutility = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ButtonMarkup = New System.Windows.Forms.Button()
        Me.LabeMarkup = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LinkLabelMarkup = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LinkLabelOpenAfter = New System.Windows.Forms.LinkLabel()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(280, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(448, 449)
        Me.Panel1.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox1.Location = New System.Drawing.Point(37, -169)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(366, 468)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripProgressBar2, Me.ToolStripStatusLabelFilename, Me.ToolStripStatusSaveFilename})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 657)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(797, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        Me.ToolStripProgressBar2.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar2.Visible = False
        '
        'ToolStripStatusLabelFilename
        '
        Me.ToolStripStatusLabelFilename.Margin = New System.Windows.Forms.Padding(16, 3, 0, 2)
        Me.ToolStripStatusLabelFilename.Name = "ToolStripStatusLabelFilename"
        Me.ToolStripStatusLabelFilename.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusSaveFilename
        '
        Me.ToolStripStatusSaveFilename.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.ToolStripStatusSaveFilename.Name = "ToolStripStatusSaveFilename"
        Me.ToolStripStatusSaveFilename.Size = New System.Drawing.Size(0, 17)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LinkLabelWhich)
        Me.GroupBox3.Controls.Add(Me.LinkLabelExcept)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.LabelLZW)
        Me.GroupBox3.Controls.Add(Me.ComboBoxColorDepth)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.TextBoxColorExceptPages)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(21, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(228, 112)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Color Option for Saved Pages"
        '
        'LinkLabelWhich
        '
        Me.LinkLabelWhich.AutoSize = True
        Me.LinkLabelWhich.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelWhich.Location = New System.Drawing.Point(146, 20)
        Me.LinkLabelWhich.Name = "LinkLabelWhich"
        Me.LinkLabelWhich.Size = New System.Drawing.Size(77, 13)
        Me.LinkLabelWhich.TabIndex = 13
        Me.LinkLabelWhich.TabStop = True
        Me.LinkLabelWhich.Text = "Which is best?"
        '
        'LinkLabelExcept
        '
        Me.LinkLabelExcept.AutoSize = True
        Me.LinkLabelExcept.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelExcept.Location = New System.Drawing.Point(151, 66)
        Me.LinkLabelExcept.Name = "LinkLabelExcept"
        Me.LinkLabelExcept.Size = New System.Drawing.Size(69, 13)
        Me.LinkLabelExcept.TabIndex = 12
        Me.LinkLabelExcept.TabStop = True
        Me.LinkLabelExcept.Text = "How to Use?"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Compression"
        '
        'LabelLZW
        '
        Me.LabelLZW.AutoSize = True
        Me.LabelLZW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLZW.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelLZW.Location = New System.Drawing.Point(101, 21)
        Me.LabelLZW.Name = "LabelLZW"
        Me.LabelLZW.Size = New System.Drawing.Size(31, 13)
        Me.LabelLZW.TabIndex = 9
        Me.LabelLZW.Text = "LZW"
        Me.ToolTip1.SetToolTip(Me.LabelLZW, "ALL TIFFs are saved in LZW compression.  See Setup.")
        '
        'ComboBoxColorDepth
        '
        Me.ComboBoxColorDepth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorDepth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxColorDepth.FormattingEnabled = True
        Me.ComboBoxColorDepth.Location = New System.Drawing.Point(6, 36)
        Me.ComboBoxColorDepth.Name = "ComboBoxColorDepth"
        Me.ComboBoxColorDepth.Size = New System.Drawing.Size(214, 21)
        Me.ComboBoxColorDepth.TabIndex = 5
        Me.ComboBoxColorDepth.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Special Pages Handling:"
        '
        'TextBoxColorExceptPages
        '
        Me.TextBoxColorExceptPages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxColorExceptPages.Location = New System.Drawing.Point(6, 82)
        Me.TextBoxColorExceptPages.Name = "TextBoxColorExceptPages"
        Me.TextBoxColorExceptPages.Size = New System.Drawing.Size(214, 20)
        Me.TextBoxColorExceptPages.TabIndex = 3
        Me.TextBoxColorExceptPages.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkLabelResolution)
        Me.GroupBox4.Controls.Add(Me.ComboBoxResolution)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(21, 183)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(228, 62)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Resolution (DPI)"
        '
        'LinkLabelResolution
        '
        Me.LinkLabelResolution.AutoSize = True
        Me.LinkLabelResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelResolution.Location = New System.Drawing.Point(143, 16)
        Me.LinkLabelResolution.Name = "LinkLabelResolution"
        Me.LinkLabelResolution.Size = New System.Drawing.Size(77, 13)
        Me.LinkLabelResolution.TabIndex = 1
        Me.LinkLabelResolution.TabStop = True
        Me.LinkLabelResolution.Text = "Which is best?"
        '
        'ComboBoxResolution
        '
        Me.ComboBoxResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxResolution.FormattingEnabled = True
        Me.ComboBoxResolution.Location = New System.Drawing.Point(6, 31)
        Me.ComboBoxResolution.Name = "ComboBoxResolution"
        Me.ComboBoxResolution.Size = New System.Drawing.Size(214, 21)
        Me.ComboBoxResolution.TabIndex = 0
        Me.ComboBoxResolution.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(797, 24)
        Me.MenuStrip1.TabIndex = 16
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenXPSFileToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.SaveSerializedToolStripMenuItem, Me.ToolStripSeparator1, Me.RenameToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem1, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem, Me.ToolStripSeparator5, Me.DefaultFolder1ToolStripMenuItem, Me.DefaultFolder2ToolStripMenuItem, Me.DefaultFolder3ToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenXPSFileToolStripMenuItem
        '
        Me.OpenXPSFileToolStripMenuItem.Image = CType(resources.GetObject("OpenXPSFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenXPSFileToolStripMenuItem.Name = "OpenXPSFileToolStripMenuItem"
        Me.OpenXPSFileToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.OpenXPSFileToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.OpenXPSFileToolStripMenuItem.Text = "Open XPS File..."
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Image = CType(resources.GetObject("SaveAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As..."
        '
        'SaveSerializedToolStripMenuItem
        '
        Me.SaveSerializedToolStripMenuItem.Name = "SaveSerializedToolStripMenuItem"
        Me.SaveSerializedToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.SaveSerializedToolStripMenuItem.Text = "Save as Serialized Files..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(204, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Enabled = False
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.RenameToolStripMenuItem.Text = "Copy/Rename XPS File..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(204, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(207, 22)
        Me.ToolStripMenuItem1.Text = "Setup..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(204, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(204, 6)
        '
        'DefaultFolder1ToolStripMenuItem
        '
        Me.DefaultFolder1ToolStripMenuItem.Name = "DefaultFolder1ToolStripMenuItem"
        Me.DefaultFolder1ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.DefaultFolder1ToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.DefaultFolder1ToolStripMenuItem.Text = "Default Folder 1"
        Me.DefaultFolder1ToolStripMenuItem.Visible = False
        '
        'DefaultFolder2ToolStripMenuItem
        '
        Me.DefaultFolder2ToolStripMenuItem.Name = "DefaultFolder2ToolStripMenuItem"
        Me.DefaultFolder2ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.DefaultFolder2ToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.DefaultFolder2ToolStripMenuItem.Text = "Default Folder 2"
        Me.DefaultFolder2ToolStripMenuItem.Visible = False
        '
        'DefaultFolder3ToolStripMenuItem
        '
        Me.DefaultFolder3ToolStripMenuItem.Name = "DefaultFolder3ToolStripMenuItem"
        Me.DefaultFolder3ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.DefaultFolder3ToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.DefaultFolder3ToolStripMenuItem.Text = "DefaultFolder 3"
        Me.DefaultFolder3ToolStripMenuItem.Visible = False
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarkupToolStripMenuItem})
        Me.EditToolStripMenuItem.Enabled = False
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'MarkupToolStripMenuItem
        '
        Me.MarkupToolStripMenuItem.Name = "MarkupToolStripMenuItem"
        Me.MarkupToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.MarkupToolStripMenuItem.Text = "Markup ..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.AboutToolStripMenuItem, Me.ToolStripSeparator2, Me.RegisterToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Image = CType(resources.GetObject("HelpToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(137, 22)
        Me.HelpToolStripMenuItem1.Text = "Help..."
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(134, 6)
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.RegisterToolStripMenuItem.Text = "Register..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonOpenFile, Me.ToolStripButtonSaveFile, Me.ToolStripButtonMarkup, Me.ToolStripButtonSetup, Me.ToolStripButtonHelp, Me.ToolStripLabelPages, Me.ToolStripButtonFirstPage, Me.ToolStripButtonPreviousPage, Me.ToolStripButtonNextPage, Me.ToolStripButtonLastPage, Me.ToolStripButtonSelectPage})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(797, 25)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonOpenFile
        '
        Me.ToolStripButtonOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOpenFile.Image = CType(resources.GetObject("ToolStripButtonOpenFile.Image"), System.Drawing.Image)
        Me.ToolStripButtonOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpenFile.Name = "ToolStripButtonOpenFile"
        Me.ToolStripButtonOpenFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonOpenFile.Text = "Open XPS File"
        '
        'ToolStripButtonSaveFile
        '
        Me.ToolStripButtonSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSaveFile.Enabled = False
        Me.ToolStripButtonSaveFile.Image = CType(resources.GetObject("ToolStripButtonSaveFile.Image"), System.Drawing.Image)
        Me.ToolStripButtonSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSaveFile.Name = "ToolStripButtonSaveFile"
        Me.ToolStripButtonSaveFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSaveFile.Text = "Save File"
        '
        'ToolStripButtonMarkup
        '
        Me.ToolStripButtonMarkup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMarkup.Enabled = False
        Me.ToolStripButtonMarkup.Image = CType(resources.GetObject("ToolStripButtonMarkup.Image"), System.Drawing.Image)
        Me.ToolStripButtonMarkup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMarkup.Name = "ToolStripButtonMarkup"
        Me.ToolStripButtonMarkup.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonMarkup.Text = "Markup"
        '
        'ToolStripButtonSetup
        '
        Me.ToolStripButtonSetup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSetup.Image = CType(resources.GetObject("ToolStripButtonSetup.Image"), System.Drawing.Image)
        Me.ToolStripButtonSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSetup.Margin = New System.Windows.Forms.Padding(24, 1, 0, 2)
        Me.ToolStripButtonSetup.Name = "ToolStripButtonSetup"
        Me.ToolStripButtonSetup.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSetup.Text = "Setup"
        '
        'ToolStripButtonHelp
        '
        Me.ToolStripButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonHelp.Image = CType(resources.GetObject("ToolStripButtonHelp.Image"), System.Drawing.Image)
        Me.ToolStripButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonHelp.Name = "ToolStripButtonHelp"
        Me.ToolStripButtonHelp.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonHelp.Text = "Help"
        '
        'ToolStripLabelPages
        '
        Me.ToolStripLabelPages.Enabled = False
        Me.ToolStripLabelPages.Margin = New System.Windows.Forms.Padding(32, 1, 0, 2)
        Me.ToolStripLabelPages.Name = "ToolStripLabelPages"
        Me.ToolStripLabelPages.Size = New System.Drawing.Size(36, 22)
        Me.ToolStripLabelPages.Text = "Pages"
        '
        'ToolStripButtonFirstPage
        '
        Me.ToolStripButtonFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFirstPage.Enabled = False
        Me.ToolStripButtonFirstPage.Image = CType(resources.GetObject("ToolStripButtonFirstPage.Image"), System.Drawing.Image)
        Me.ToolStripButtonFirstPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFirstPage.Name = "ToolStripButtonFirstPage"
        Me.ToolStripButtonFirstPage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonFirstPage.ToolTipText = "First Page"
        '
        'ToolStripButtonPreviousPage
        '
        Me.ToolStripButtonPreviousPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPreviousPage.Enabled = False
        Me.ToolStripButtonPreviousPage.Image = CType(resources.GetObject("ToolStripButtonPreviousPage.Image"), System.Drawing.Image)
        Me.ToolStripButtonPreviousPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPreviousPage.Name = "ToolStripButtonPreviousPage"
        Me.ToolStripButtonPreviousPage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPreviousPage.ToolTipText = "Previous Page"
        '
        'ToolStripButtonNextPage
        '
        Me.ToolStripButtonNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNextPage.Enabled = False
        Me.ToolStripButtonNextPage.Image = CType(resources.GetObject("ToolStripButtonNextPage.Image"), System.Drawing.Image)
        Me.ToolStripButtonNextPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNextPage.Name = "ToolStripButtonNextPage"
        Me.ToolStripButtonNextPage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonNextPage.ToolTipText = "Next Page"
        '
        'ToolStripButtonLastPage
        '
        Me.ToolStripButtonLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLastPage.Enabled = False
        Me.ToolStripButtonLastPage.Image = CType(resources.GetObject("ToolStripButtonLastPage.Image"), System.Drawing.Image)
        Me.ToolStripButtonLastPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLastPage.Name = "ToolStripButtonLastPage"
        Me.ToolStripButtonLastPage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonLastPage.ToolTipText = "Last Page"
        '
        'ToolStripButtonSelectPage
        '
        Me.ToolStripButtonSelectPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSelectPage.Enabled = False
        Me.ToolStripButtonSelectPage.Image = CType(resources.GetObject("ToolStripButtonSelectPage.Image"), System.Drawing.Image)
        Me.ToolStripButtonSelectPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSelectPage.Name = "ToolStripButtonSelectPage"
        Me.ToolStripButtonSelectPage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSelectPage.ToolTipText = "Go To Page..."
        '
        'CheckBoxPDFA
        '
        Me.CheckBoxPDFA.AutoSize = True
        Me.CheckBoxPDFA.Location = New System.Drawing.Point(27, 424)
        Me.CheckBoxPDFA.Name = "CheckBoxPDFA"
        Me.CheckBoxPDFA.Size = New System.Drawing.Size(59, 17)
        Me.CheckBoxPDFA.TabIndex = 39
        Me.CheckBoxPDFA.Text = "PDF/A"
        Me.ToolTip1.SetToolTip(Me.CheckBoxPDFA, "Optional PDF/A-1b (Long-term Archive) PDF standard")
        Me.CheckBoxPDFA.UseVisualStyleBackColor = True
        '
        'TextBoxutility
        '
        Me.TextBoxutility.Location = New System.Drawing.Point(363, 587)
        Me.TextBoxutility.Name = "TextBoxutility"
        Me.TextBoxutility.Size = New System.Drawing.Size(66, 20)
        Me.TextBoxutility.TabIndex = 28
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(16, 577)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(102, 13)
        Me.LinkLabel1.TabIndex = 30
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.vendor.example"
        Me.LinkLabel1.Visible = False
        '
        'ButtonMarkup
        '
        Me.ButtonMarkup.Enabled = False
        Me.ButtonMarkup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMarkup.Location = New System.Drawing.Point(6, 29)
        Me.ButtonMarkup.Name = "ButtonMarkup"
        Me.ButtonMarkup.Size = New System.Drawing.Size(120, 26)
        Me.ButtonMarkup.TabIndex = 31
        Me.ButtonMarkup.Text = "Go to Markup"
        Me.ButtonMarkup.UseVisualStyleBackColor = True
        '
        'LabeMarkup
        '
        Me.LabeMarkup.AutoSize = True
        Me.LabeMarkup.Enabled = False
        Me.LabeMarkup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabeMarkup.ForeColor = System.Drawing.Color.Green
        Me.LabeMarkup.Location = New System.Drawing.Point(6, 58)
        Me.LabeMarkup.Name = "LabeMarkup"
        Me.LabeMarkup.Size = New System.Drawing.Size(147, 28)
        Me.LabeMarkup.TabIndex = 33
        Me.LabeMarkup.Text = "Compression and Resolution " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "as selected above"
        '
        'ButtonSave
        '
        Me.ButtonSave.Enabled = False
        Me.ButtonSave.Location = New System.Drawing.Point(27, 459)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(126, 26)
        Me.ButtonSave.TabIndex = 34
        Me.ButtonSave.Text = "SAVE NOW"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LinkLabelMarkup)
        Me.GroupBox1.Controls.Add(Me.ButtonMarkup)
        Me.GroupBox1.Controls.Add(Me.LabeMarkup)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(228, 95)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Optional Markup"
        '
        'LinkLabelMarkup
        '
        Me.LinkLabelMarkup.AutoSize = True
        Me.LinkLabelMarkup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelMarkup.Location = New System.Drawing.Point(132, 37)
        Me.LinkLabelMarkup.Name = "LinkLabelMarkup"
        Me.LinkLabelMarkup.Size = New System.Drawing.Size(87, 14)
        Me.LinkLabelMarkup.TabIndex = 0
        Me.LinkLabelMarkup.TabStop = True
        Me.LinkLabelMarkup.Text = "What is Markup?"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(159, 459)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 26)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Using above " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "specifications"
        '
        'LinkLabelOpenAfter
        '
        Me.LinkLabelOpenAfter.AutoSize = True
        Me.LinkLabelOpenAfter.Location = New System.Drawing.Point(24, 488)
        Me.LinkLabelOpenAfter.Name = "LinkLabelOpenAfter"
        Me.LinkLabelOpenAfter.Size = New System.Drawing.Size(191, 13)
        Me.LinkLabelOpenAfter.TabIndex = 38
        Me.LinkLabelOpenAfter.TabStop = True
        Me.LinkLabelOpenAfter.Text = "Click to open and review last saved file"
        Me.LinkLabelOpenAfter.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 679)
        Me.Controls.Add(Me.CheckBoxPDFA)
        Me.Controls.Add(Me.LinkLabelOpenAfter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TextBoxutility)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
