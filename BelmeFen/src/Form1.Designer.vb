Imports System.ComponentModel
Imports System.drawing
Imports System.Drawing.Drawing2D
Imports RecentFilesCollection
Imports O2S.Components.PDF4NET
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.MainMenu2 = New System.Windows.Forms.MainMenu(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ButtonPathStart = New System.Windows.Forms.Button
        Me.ButtonCrop = New System.Windows.Forms.Button
        Me.checkboxAddArrowFreehand = New System.Windows.Forms.CheckBox
        Me.ButtonDrawCurvedText = New System.Windows.Forms.Button
        Me.ButtonDrawWatermark = New System.Windows.Forms.Button
        Me.ButtonCopy = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.ButtonDrawRedact = New System.Windows.Forms.Button
        Me.RadioButtonRedactWhite = New System.Windows.Forms.RadioButton
        Me.RadioButtonRedactBlack = New System.Windows.Forms.RadioButton
        Me.ButtonDrawBallon = New System.Windows.Forms.Button
        Me.ButtonDrawImage = New System.Windows.Forms.Button
        Me.ButtonDrawStamp = New System.Windows.Forms.Button
        Me.ButtonDrawText = New System.Windows.Forms.Button
        Me.ButtonDrawHighlight = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CheckBoxFillBullet = New System.Windows.Forms.CheckBox
        Me.ButtonDrawBullet = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CheckBoxFillEllipse = New System.Windows.Forms.CheckBox
        Me.ButtonDrawEllipse = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBoxFillRectangle = New System.Windows.Forms.CheckBox
        Me.CheckBoxRoundedCorners = New System.Windows.Forms.CheckBox
        Me.ButtonDrawRectangle = New System.Windows.Forms.Button
        Me.ButtonDrawLine = New System.Windows.Forms.Button
        Me.ButtonDrawFreehand = New System.Windows.Forms.Button
        Me.ButtonDrawArrow = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ComboBoxThickness = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ButtonSelectHighlightColor = New System.Windows.Forms.Button
        Me.ButtonSelectFillColor = New System.Windows.Forms.Button
        Me.LabelHighlightColor = New System.Windows.Forms.Label
        Me.ButtonSelectDrawColor = New System.Windows.Forms.Button
        Me.LabelFillColor = New System.Windows.Forms.Label
        Me.LabelDrawColor = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RotateObject90DegreesClockwiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotateObject90DegreesCounterClockwiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotateObject180DegreesUpsideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotatePerLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CancelRotationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonTransparency = New System.Windows.Forms.Button
        Me.ButtonRotate = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonPointer = New System.Windows.Forms.Button
        Me.ButtonSendtoBack = New System.Windows.Forms.Button
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.ButtonCommit = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteObjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PictureBoxMaster = New System.Windows.Forms.PictureBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveCurrentPageOnlyAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveRangeOfPagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.RestoreCurrentPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MakeCurrentPageMonochromeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCrop = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButtonPageFirst = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPagePrevious = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPageNext = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPageLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPageOther = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.ContextMenuStripPath = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FinishPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinishPathWithArrowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinishPathColorFillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinishPathColorFillSelectColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinishPathHatchFillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinishPathHatchFillSelectColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CancelPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog
        Me.LinkLabelPDFMarkup = New System.Windows.Forms.LinkLabel
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.PictureBoxMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ContextMenuStripPath.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(330, 67)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(428, 432)
        Me.Panel1.TabIndex = 35
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(336, 419)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ButtonPathStart)
        Me.GroupBox5.Controls.Add(Me.ButtonCrop)
        Me.GroupBox5.Controls.Add(Me.checkboxAddArrowFreehand)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawCurvedText)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawWatermark)
        Me.GroupBox5.Controls.Add(Me.ButtonCopy)
        Me.GroupBox5.Controls.Add(Me.GroupBox10)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawBallon)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawImage)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawStamp)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawText)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawHighlight)
        Me.GroupBox5.Controls.Add(Me.GroupBox8)
        Me.GroupBox5.Controls.Add(Me.GroupBox7)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawLine)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawFreehand)
        Me.GroupBox5.Controls.Add(Me.ButtonDrawArrow)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(184, 483)
        Me.GroupBox5.TabIndex = 40
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Tools"
        '
        'ButtonPathStart
        '
        Me.ButtonPathStart.Image = CType(resources.GetObject("ButtonPathStart.Image"), System.Drawing.Image)
        Me.ButtonPathStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonPathStart.Location = New System.Drawing.Point(15, 116)
        Me.ButtonPathStart.Name = "ButtonPathStart"
        Me.ButtonPathStart.Size = New System.Drawing.Size(78, 24)
        Me.ButtonPathStart.TabIndex = 30
        Me.ButtonPathStart.TabStop = False
        Me.ButtonPathStart.Text = "Path"
        Me.ButtonPathStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonCrop
        '
        Me.ButtonCrop.Image = CType(resources.GetObject("ButtonCrop.Image"), System.Drawing.Image)
        Me.ButtonCrop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCrop.Location = New System.Drawing.Point(98, 448)
        Me.ButtonCrop.Name = "ButtonCrop"
        Me.ButtonCrop.Size = New System.Drawing.Size(78, 24)
        Me.ButtonCrop.TabIndex = 60
        Me.ButtonCrop.TabStop = False
        Me.ButtonCrop.Text = "Crop"
        Me.ButtonCrop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonCrop, "Copy a section to the Clipboard")
        Me.ButtonCrop.UseVisualStyleBackColor = True
        '
        'checkboxAddArrowFreehand
        '
        Me.checkboxAddArrowFreehand.AutoSize = True
        Me.checkboxAddArrowFreehand.Location = New System.Drawing.Point(98, 56)
        Me.checkboxAddArrowFreehand.Name = "checkboxAddArrowFreehand"
        Me.checkboxAddArrowFreehand.Size = New System.Drawing.Size(75, 17)
        Me.checkboxAddArrowFreehand.TabIndex = 59
        Me.checkboxAddArrowFreehand.TabStop = False
        Me.checkboxAddArrowFreehand.Text = "Add Arrow"
        Me.checkboxAddArrowFreehand.UseVisualStyleBackColor = True
        '
        'ButtonDrawCurvedText
        '
        Me.ButtonDrawCurvedText.Location = New System.Drawing.Point(98, 412)
        Me.ButtonDrawCurvedText.Name = "ButtonDrawCurvedText"
        Me.ButtonDrawCurvedText.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawCurvedText.TabIndex = 57
        Me.ButtonDrawCurvedText.TabStop = False
        Me.ButtonDrawCurvedText.Text = "Curved Text"
        Me.ToolTip1.SetToolTip(Me.ButtonDrawCurvedText, "Curved and rotated text")
        Me.ButtonDrawCurvedText.UseVisualStyleBackColor = True
        '
        'ButtonDrawWatermark
        '
        Me.ButtonDrawWatermark.Image = CType(resources.GetObject("ButtonDrawWatermark.Image"), System.Drawing.Image)
        Me.ButtonDrawWatermark.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawWatermark.Location = New System.Drawing.Point(16, 382)
        Me.ButtonDrawWatermark.Name = "ButtonDrawWatermark"
        Me.ButtonDrawWatermark.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawWatermark.TabIndex = 56
        Me.ButtonDrawWatermark.TabStop = False
        Me.ButtonDrawWatermark.Text = "   Watermark"
        Me.ButtonDrawWatermark.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDrawWatermark, "Insert text")
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Image = CType(resources.GetObject("ButtonCopy.Image"), System.Drawing.Image)
        Me.ButtonCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCopy.Location = New System.Drawing.Point(15, 448)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(78, 24)
        Me.ButtonCopy.TabIndex = 52
        Me.ButtonCopy.TabStop = False
        Me.ButtonCopy.Text = "Copy"
        Me.ButtonCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonCopy, "Copy a section to the Clipboard")
        Me.ButtonCopy.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.ButtonDrawRedact)
        Me.GroupBox10.Controls.Add(Me.RadioButtonRedactWhite)
        Me.GroupBox10.Controls.Add(Me.RadioButtonRedactBlack)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 147)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(166, 48)
        Me.GroupBox10.TabIndex = 51
        Me.GroupBox10.TabStop = False
        '
        'ButtonDrawRedact
        '
        Me.ButtonDrawRedact.Image = CType(resources.GetObject("ButtonDrawRedact.Image"), System.Drawing.Image)
        Me.ButtonDrawRedact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawRedact.Location = New System.Drawing.Point(8, 12)
        Me.ButtonDrawRedact.Name = "ButtonDrawRedact"
        Me.ButtonDrawRedact.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawRedact.TabIndex = 41
        Me.ButtonDrawRedact.TabStop = False
        Me.ButtonDrawRedact.Text = "Redact"
        Me.ButtonDrawRedact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioButtonRedactWhite
        '
        Me.RadioButtonRedactWhite.Location = New System.Drawing.Point(92, 28)
        Me.RadioButtonRedactWhite.Name = "RadioButtonRedactWhite"
        Me.RadioButtonRedactWhite.Size = New System.Drawing.Size(54, 16)
        Me.RadioButtonRedactWhite.TabIndex = 40
        Me.RadioButtonRedactWhite.Text = "White"
        '
        'RadioButtonRedactBlack
        '
        Me.RadioButtonRedactBlack.Checked = True
        Me.RadioButtonRedactBlack.Location = New System.Drawing.Point(92, 12)
        Me.RadioButtonRedactBlack.Name = "RadioButtonRedactBlack"
        Me.RadioButtonRedactBlack.Size = New System.Drawing.Size(66, 16)
        Me.RadioButtonRedactBlack.TabIndex = 39
        Me.RadioButtonRedactBlack.TabStop = True
        Me.RadioButtonRedactBlack.Text = "Black"
        '
        'ButtonDrawBallon
        '
        Me.ButtonDrawBallon.Image = CType(resources.GetObject("ButtonDrawBallon.Image"), System.Drawing.Image)
        Me.ButtonDrawBallon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawBallon.Location = New System.Drawing.Point(16, 412)
        Me.ButtonDrawBallon.Name = "ButtonDrawBallon"
        Me.ButtonDrawBallon.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawBallon.TabIndex = 50
        Me.ButtonDrawBallon.TabStop = False
        Me.ButtonDrawBallon.Text = "Balloon"
        Me.ButtonDrawBallon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDrawBallon, "Insert a text balloon")
        '
        'ButtonDrawImage
        '
        Me.ButtonDrawImage.Image = CType(resources.GetObject("ButtonDrawImage.Image"), System.Drawing.Image)
        Me.ButtonDrawImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawImage.Location = New System.Drawing.Point(98, 382)
        Me.ButtonDrawImage.Name = "ButtonDrawImage"
        Me.ButtonDrawImage.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawImage.TabIndex = 49
        Me.ButtonDrawImage.TabStop = False
        Me.ButtonDrawImage.Text = "Image"
        Me.ButtonDrawImage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDrawImage, "Insert an image from file or clipboard")
        '
        'ButtonDrawStamp
        '
        Me.ButtonDrawStamp.Image = CType(resources.GetObject("ButtonDrawStamp.Image"), System.Drawing.Image)
        Me.ButtonDrawStamp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawStamp.Location = New System.Drawing.Point(98, 352)
        Me.ButtonDrawStamp.Name = "ButtonDrawStamp"
        Me.ButtonDrawStamp.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawStamp.TabIndex = 48
        Me.ButtonDrawStamp.TabStop = False
        Me.ButtonDrawStamp.Text = "Stamp"
        Me.ButtonDrawStamp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDrawStamp, "Insert 'rubber stamp'")
        '
        'ButtonDrawText
        '
        Me.ButtonDrawText.Image = CType(resources.GetObject("ButtonDrawText.Image"), System.Drawing.Image)
        Me.ButtonDrawText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawText.Location = New System.Drawing.Point(16, 352)
        Me.ButtonDrawText.Name = "ButtonDrawText"
        Me.ButtonDrawText.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawText.TabIndex = 46
        Me.ButtonDrawText.TabStop = False
        Me.ButtonDrawText.Text = "Text"
        Me.ButtonDrawText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDrawText, "Insert text")
        '
        'ButtonDrawHighlight
        '
        Me.ButtonDrawHighlight.Image = CType(resources.GetObject("ButtonDrawHighlight.Image"), System.Drawing.Image)
        Me.ButtonDrawHighlight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawHighlight.Location = New System.Drawing.Point(16, 83)
        Me.ButtonDrawHighlight.Name = "ButtonDrawHighlight"
        Me.ButtonDrawHighlight.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawHighlight.TabIndex = 44
        Me.ButtonDrawHighlight.TabStop = False
        Me.ButtonDrawHighlight.Text = "Highlight"
        Me.ButtonDrawHighlight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CheckBoxFillBullet)
        Me.GroupBox8.Controls.Add(Me.ButtonDrawBullet)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 300)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(166, 42)
        Me.GroupBox8.TabIndex = 42
        Me.GroupBox8.TabStop = False
        '
        'CheckBoxFillBullet
        '
        Me.CheckBoxFillBullet.Checked = True
        Me.CheckBoxFillBullet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFillBullet.Location = New System.Drawing.Point(92, 18)
        Me.CheckBoxFillBullet.Name = "CheckBoxFillBullet"
        Me.CheckBoxFillBullet.Size = New System.Drawing.Size(58, 16)
        Me.CheckBoxFillBullet.TabIndex = 34
        Me.CheckBoxFillBullet.TabStop = False
        Me.CheckBoxFillBullet.Text = "Solid"
        '
        'ButtonDrawBullet
        '
        Me.ButtonDrawBullet.Image = CType(resources.GetObject("ButtonDrawBullet.Image"), System.Drawing.Image)
        Me.ButtonDrawBullet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawBullet.Location = New System.Drawing.Point(8, 14)
        Me.ButtonDrawBullet.Name = "ButtonDrawBullet"
        Me.ButtonDrawBullet.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawBullet.TabIndex = 33
        Me.ButtonDrawBullet.TabStop = False
        Me.ButtonDrawBullet.Text = "Bullet"
        Me.ButtonDrawBullet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBoxFillEllipse)
        Me.GroupBox7.Controls.Add(Me.ButtonDrawEllipse)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 255)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(166, 42)
        Me.GroupBox7.TabIndex = 41
        Me.GroupBox7.TabStop = False
        '
        'CheckBoxFillEllipse
        '
        Me.CheckBoxFillEllipse.Location = New System.Drawing.Point(92, 18)
        Me.CheckBoxFillEllipse.Name = "CheckBoxFillEllipse"
        Me.CheckBoxFillEllipse.Size = New System.Drawing.Size(51, 16)
        Me.CheckBoxFillEllipse.TabIndex = 34
        Me.CheckBoxFillEllipse.TabStop = False
        Me.CheckBoxFillEllipse.Text = "Filled "
        '
        'ButtonDrawEllipse
        '
        Me.ButtonDrawEllipse.Image = CType(resources.GetObject("ButtonDrawEllipse.Image"), System.Drawing.Image)
        Me.ButtonDrawEllipse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawEllipse.Location = New System.Drawing.Point(8, 14)
        Me.ButtonDrawEllipse.Name = "ButtonDrawEllipse"
        Me.ButtonDrawEllipse.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawEllipse.TabIndex = 32
        Me.ButtonDrawEllipse.TabStop = False
        Me.ButtonDrawEllipse.Text = "Ellipse"
        Me.ButtonDrawEllipse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBoxFillRectangle)
        Me.GroupBox6.Controls.Add(Me.CheckBoxRoundedCorners)
        Me.GroupBox6.Controls.Add(Me.ButtonDrawRectangle)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 198)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(166, 54)
        Me.GroupBox6.TabIndex = 40
        Me.GroupBox6.TabStop = False
        '
        'CheckBoxFillRectangle
        '
        Me.CheckBoxFillRectangle.Location = New System.Drawing.Point(92, 30)
        Me.CheckBoxFillRectangle.Name = "CheckBoxFillRectangle"
        Me.CheckBoxFillRectangle.Size = New System.Drawing.Size(50, 22)
        Me.CheckBoxFillRectangle.TabIndex = 33
        Me.CheckBoxFillRectangle.TabStop = False
        Me.CheckBoxFillRectangle.Text = "Filled "
        '
        'CheckBoxRoundedCorners
        '
        Me.CheckBoxRoundedCorners.Location = New System.Drawing.Point(92, 14)
        Me.CheckBoxRoundedCorners.Name = "CheckBoxRoundedCorners"
        Me.CheckBoxRoundedCorners.Size = New System.Drawing.Size(70, 16)
        Me.CheckBoxRoundedCorners.TabIndex = 32
        Me.CheckBoxRoundedCorners.Text = "Rounded"
        '
        'ButtonDrawRectangle
        '
        Me.ButtonDrawRectangle.Image = CType(resources.GetObject("ButtonDrawRectangle.Image"), System.Drawing.Image)
        Me.ButtonDrawRectangle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawRectangle.Location = New System.Drawing.Point(8, 14)
        Me.ButtonDrawRectangle.Name = "ButtonDrawRectangle"
        Me.ButtonDrawRectangle.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawRectangle.TabIndex = 31
        Me.ButtonDrawRectangle.TabStop = False
        Me.ButtonDrawRectangle.Text = "Box"
        Me.ButtonDrawRectangle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonDrawLine
        '
        Me.ButtonDrawLine.Image = CType(resources.GetObject("ButtonDrawLine.Image"), System.Drawing.Image)
        Me.ButtonDrawLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawLine.Location = New System.Drawing.Point(15, 18)
        Me.ButtonDrawLine.Name = "ButtonDrawLine"
        Me.ButtonDrawLine.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawLine.TabIndex = 39
        Me.ButtonDrawLine.TabStop = False
        Me.ButtonDrawLine.Text = "Line"
        Me.ButtonDrawLine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonDrawFreehand
        '
        Me.ButtonDrawFreehand.Image = CType(resources.GetObject("ButtonDrawFreehand.Image"), System.Drawing.Image)
        Me.ButtonDrawFreehand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawFreehand.Location = New System.Drawing.Point(15, 51)
        Me.ButtonDrawFreehand.Name = "ButtonDrawFreehand"
        Me.ButtonDrawFreehand.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawFreehand.TabIndex = 38
        Me.ButtonDrawFreehand.TabStop = False
        Me.ButtonDrawFreehand.Text = "Freehand"
        Me.ButtonDrawFreehand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonDrawArrow
        '
        Me.ButtonDrawArrow.Image = CType(resources.GetObject("ButtonDrawArrow.Image"), System.Drawing.Image)
        Me.ButtonDrawArrow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDrawArrow.Location = New System.Drawing.Point(98, 18)
        Me.ButtonDrawArrow.Name = "ButtonDrawArrow"
        Me.ButtonDrawArrow.Size = New System.Drawing.Size(78, 24)
        Me.ButtonDrawArrow.TabIndex = 37
        Me.ButtonDrawArrow.TabStop = False
        Me.ButtonDrawArrow.Text = "Arrow"
        Me.ButtonDrawArrow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ColorPicker2.ico")
        Me.ImageList1.Images.SetKeyName(1, "Pen.bmp")
        Me.ImageList1.Images.SetKeyName(2, "bulletcursor.bmp")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBoxThickness)
        Me.GroupBox4.Location = New System.Drawing.Point(202, 491)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(108, 50)
        Me.GroupBox4.TabIndex = 46
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Line Thickness"
        Me.GroupBox4.Visible = False
        '
        'ComboBoxThickness
        '
        Me.ComboBoxThickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxThickness.FormattingEnabled = True
        Me.ComboBoxThickness.Location = New System.Drawing.Point(9, 19)
        Me.ComboBoxThickness.Name = "ComboBoxThickness"
        Me.ComboBoxThickness.Size = New System.Drawing.Size(92, 21)
        Me.ComboBoxThickness.TabIndex = 0
        Me.ComboBoxThickness.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.ButtonSelectHighlightColor)
        Me.GroupBox3.Controls.Add(Me.ButtonSelectFillColor)
        Me.GroupBox3.Controls.Add(Me.LabelHighlightColor)
        Me.GroupBox3.Controls.Add(Me.ButtonSelectDrawColor)
        Me.GroupBox3.Controls.Add(Me.LabelFillColor)
        Me.GroupBox3.Controls.Add(Me.LabelDrawColor)
        Me.GroupBox3.Location = New System.Drawing.Point(202, 290)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(108, 181)
        Me.GroupBox3.TabIndex = 48
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Color Selection"
        Me.GroupBox3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Highlight Color"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Fill Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Draw Color"
        '
        'ButtonSelectHighlightColor
        '
        Me.ButtonSelectHighlightColor.Image = CType(resources.GetObject("ButtonSelectHighlightColor.Image"), System.Drawing.Image)
        Me.ButtonSelectHighlightColor.Location = New System.Drawing.Point(9, 138)
        Me.ButtonSelectHighlightColor.Name = "ButtonSelectHighlightColor"
        Me.ButtonSelectHighlightColor.Size = New System.Drawing.Size(21, 20)
        Me.ButtonSelectHighlightColor.TabIndex = 4
        Me.ButtonSelectHighlightColor.TabStop = False
        '
        'ButtonSelectFillColor
        '
        Me.ButtonSelectFillColor.Image = CType(resources.GetObject("ButtonSelectFillColor.Image"), System.Drawing.Image)
        Me.ButtonSelectFillColor.Location = New System.Drawing.Point(8, 84)
        Me.ButtonSelectFillColor.Name = "ButtonSelectFillColor"
        Me.ButtonSelectFillColor.Size = New System.Drawing.Size(21, 20)
        Me.ButtonSelectFillColor.TabIndex = 4
        Me.ButtonSelectFillColor.TabStop = False
        '
        'LabelHighlightColor
        '
        Me.LabelHighlightColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelHighlightColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHighlightColor.Location = New System.Drawing.Point(37, 140)
        Me.LabelHighlightColor.Name = "LabelHighlightColor"
        Me.LabelHighlightColor.Size = New System.Drawing.Size(64, 16)
        Me.LabelHighlightColor.TabIndex = 2
        '
        'ButtonSelectDrawColor
        '
        Me.ButtonSelectDrawColor.Image = CType(resources.GetObject("ButtonSelectDrawColor.Image"), System.Drawing.Image)
        Me.ButtonSelectDrawColor.Location = New System.Drawing.Point(8, 37)
        Me.ButtonSelectDrawColor.Name = "ButtonSelectDrawColor"
        Me.ButtonSelectDrawColor.Size = New System.Drawing.Size(21, 20)
        Me.ButtonSelectDrawColor.TabIndex = 4
        Me.ButtonSelectDrawColor.TabStop = False
        '
        'LabelFillColor
        '
        Me.LabelFillColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelFillColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelFillColor.Location = New System.Drawing.Point(37, 86)
        Me.LabelFillColor.Name = "LabelFillColor"
        Me.LabelFillColor.Size = New System.Drawing.Size(64, 16)
        Me.LabelFillColor.TabIndex = 2
        '
        'LabelDrawColor
        '
        Me.LabelDrawColor.BackColor = System.Drawing.Color.Black
        Me.LabelDrawColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelDrawColor.Location = New System.Drawing.Point(37, 42)
        Me.LabelDrawColor.Name = "LabelDrawColor"
        Me.LabelDrawColor.Size = New System.Drawing.Size(64, 6)
        Me.LabelDrawColor.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RotateObject90DegreesClockwiseToolStripMenuItem, Me.RotateObject90DegreesCounterClockwiseToolStripMenuItem, Me.RotateObject180DegreesUpsideToolStripMenuItem, Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem, Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem, Me.RotatePerLineToolStripMenuItem, Me.ToolStripSeparator6, Me.CancelRotationToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(325, 164)
        '
        'RotateObject90DegreesClockwiseToolStripMenuItem
        '
        Me.RotateObject90DegreesClockwiseToolStripMenuItem.Name = "RotateObject90DegreesClockwiseToolStripMenuItem"
        Me.RotateObject90DegreesClockwiseToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotateObject90DegreesClockwiseToolStripMenuItem.Text = "Rotate Object 90 Degrees Clockwise"
        '
        'RotateObject90DegreesCounterClockwiseToolStripMenuItem
        '
        Me.RotateObject90DegreesCounterClockwiseToolStripMenuItem.Name = "RotateObject90DegreesCounterClockwiseToolStripMenuItem"
        Me.RotateObject90DegreesCounterClockwiseToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotateObject90DegreesCounterClockwiseToolStripMenuItem.Text = "Rotate Object 90 Degrees Counter-Clockwise"
        '
        'RotateObject180DegreesUpsideToolStripMenuItem
        '
        Me.RotateObject180DegreesUpsideToolStripMenuItem.Name = "RotateObject180DegreesUpsideToolStripMenuItem"
        Me.RotateObject180DegreesUpsideToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotateObject180DegreesUpsideToolStripMenuItem.Text = "Rotate Object 180 Degrees (Upside)"
        '
        'RotateObjectClockwiseSpecifyAngleToolStripMenuItem
        '
        Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem.Name = "RotateObjectClockwiseSpecifyAngleToolStripMenuItem"
        Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem.Text = "Rotate Object Clockwise  (Specify Angle)"
        Me.RotateObjectClockwiseSpecifyAngleToolStripMenuItem.Visible = False
        '
        'RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem
        '
        Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem.Name = "RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem"
        Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem.Text = "Rotate Object Counter-Clockwise  (Specify Angle)"
        Me.RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem.Visible = False
        '
        'RotatePerLineToolStripMenuItem
        '
        Me.RotatePerLineToolStripMenuItem.Name = "RotatePerLineToolStripMenuItem"
        Me.RotatePerLineToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.RotatePerLineToolStripMenuItem.Text = "Rotate at Angle of Drawn Line..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(321, 6)
        '
        'CancelRotationToolStripMenuItem
        '
        Me.CancelRotationToolStripMenuItem.Name = "CancelRotationToolStripMenuItem"
        Me.CancelRotationToolStripMenuItem.Size = New System.Drawing.Size(324, 22)
        Me.CancelRotationToolStripMenuItem.Text = "Cancel Rotation"
        '
        'ButtonTransparency
        '
        Me.ButtonTransparency.Enabled = False
        Me.ButtonTransparency.Image = CType(resources.GetObject("ButtonTransparency.Image"), System.Drawing.Image)
        Me.ButtonTransparency.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonTransparency.Location = New System.Drawing.Point(6, 122)
        Me.ButtonTransparency.Name = "ButtonTransparency"
        Me.ButtonTransparency.Size = New System.Drawing.Size(93, 27)
        Me.ButtonTransparency.TabIndex = 52
        Me.ButtonTransparency.TabStop = False
        Me.ButtonTransparency.Text = "Transparency"
        Me.ButtonTransparency.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonTransparency, "Set Transparency for current object")
        Me.ButtonTransparency.UseVisualStyleBackColor = True
        '
        'ButtonRotate
        '
        Me.ButtonRotate.Enabled = False
        Me.ButtonRotate.Image = CType(resources.GetObject("ButtonRotate.Image"), System.Drawing.Image)
        Me.ButtonRotate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRotate.Location = New System.Drawing.Point(7, 89)
        Me.ButtonRotate.Name = "ButtonRotate"
        Me.ButtonRotate.Size = New System.Drawing.Size(93, 27)
        Me.ButtonRotate.TabIndex = 9
        Me.ButtonRotate.TabStop = False
        Me.ButtonRotate.Text = "Rotate"
        Me.ButtonRotate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonRotate, "Rotate current active object")
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Enabled = False
        Me.ButtonDelete.Image = CType(resources.GetObject("ButtonDelete.Image"), System.Drawing.Image)
        Me.ButtonDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDelete.Location = New System.Drawing.Point(6, 188)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(93, 27)
        Me.ButtonDelete.TabIndex = 44
        Me.ButtonDelete.TabStop = False
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonDelete, "Delete current active object")
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonPointer
        '
        Me.ButtonPointer.Image = CType(resources.GetObject("ButtonPointer.Image"), System.Drawing.Image)
        Me.ButtonPointer.Location = New System.Drawing.Point(8, 46)
        Me.ButtonPointer.Name = "ButtonPointer"
        Me.ButtonPointer.Size = New System.Drawing.Size(30, 24)
        Me.ButtonPointer.TabIndex = 45
        Me.ButtonPointer.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ButtonPointer, "De-select options")
        Me.ButtonPointer.UseVisualStyleBackColor = True
        '
        'ButtonSendtoBack
        '
        Me.ButtonSendtoBack.Enabled = False
        Me.ButtonSendtoBack.Image = CType(resources.GetObject("ButtonSendtoBack.Image"), System.Drawing.Image)
        Me.ButtonSendtoBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSendtoBack.Location = New System.Drawing.Point(6, 155)
        Me.ButtonSendtoBack.Name = "ButtonSendtoBack"
        Me.ButtonSendtoBack.Size = New System.Drawing.Size(93, 27)
        Me.ButtonSendtoBack.TabIndex = 50
        Me.ButtonSendtoBack.TabStop = False
        Me.ButtonSendtoBack.Text = "Send to Back"
        Me.ButtonSendtoBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.ButtonSendtoBack, "Send object to back layer")
        Me.ButtonSendtoBack.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(70, 46)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(30, 24)
        Me.ButtonClear.TabIndex = 51
        Me.ButtonClear.TabStop = False
        Me.ButtonClear.Text = "Clr"
        Me.ToolTip1.SetToolTip(Me.ButtonClear, "Clear all objects")
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonCommit
        '
        Me.ButtonCommit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCommit.Location = New System.Drawing.Point(7, 19)
        Me.ButtonCommit.Name = "ButtonCommit"
        Me.ButtonCommit.Size = New System.Drawing.Size(93, 24)
        Me.ButtonCommit.TabIndex = 53
        Me.ButtonCommit.TabStop = False
        Me.ButtonCommit.Text = "Commit Change"
        Me.ButtonCommit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.ButtonCommit, "Commit the changes, but file is not yet saved.")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 624)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1184, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 49
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ButtonCommit)
        Me.GroupBox11.Controls.Add(Me.ButtonTransparency)
        Me.GroupBox11.Controls.Add(Me.ButtonClear)
        Me.GroupBox11.Controls.Add(Me.ButtonRotate)
        Me.GroupBox11.Controls.Add(Me.ButtonDelete)
        Me.GroupBox11.Controls.Add(Me.ButtonPointer)
        Me.GroupBox11.Controls.Add(Me.ButtonSendtoBack)
        Me.GroupBox11.Location = New System.Drawing.Point(202, 58)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(108, 226)
        Me.GroupBox11.TabIndex = 53
        Me.GroupBox11.TabStop = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteObjectToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(152, 26)
        '
        'DeleteObjectToolStripMenuItem
        '
        Me.DeleteObjectToolStripMenuItem.Name = "DeleteObjectToolStripMenuItem"
        Me.DeleteObjectToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.DeleteObjectToolStripMenuItem.Text = "Delete Object"
        '
        'PictureBoxMaster
        '
        Me.PictureBoxMaster.BackColor = System.Drawing.Color.Red
        Me.PictureBoxMaster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxMaster.ImageLocation = "-1,-1"
        Me.PictureBoxMaster.Location = New System.Drawing.Point(883, 420)
        Me.PictureBoxMaster.Name = "PictureBoxMaster"
        Me.PictureBoxMaster.Size = New System.Drawing.Size(44, 42)
        Me.PictureBoxMaster.TabIndex = 55
        Me.PictureBoxMaster.TabStop = False
        Me.PictureBoxMaster.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1184, 24)
        Me.MenuStrip1.TabIndex = 57
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileToolStripMenuItem, Me.SaveFileToolStripMenuItem, Me.SaveCurrentPageOnlyAsToolStripMenuItem, Me.SaveRangeOfPagesToolStripMenuItem, Me.ToolStripSeparator4, Me.RestoreCurrentPageToolStripMenuItem, Me.ToolStripSeparator3, Me.PrintPageToolStripMenuItem, Me.ToolStripSeparator1, Me.SetupToolStripMenuItem, Me.ToolStripSeparator2, Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenFileToolStripMenuItem
        '
        Me.OpenFileToolStripMenuItem.Image = CType(resources.GetObject("OpenFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenFileToolStripMenuItem.Name = "OpenFileToolStripMenuItem"
        Me.OpenFileToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.OpenFileToolStripMenuItem.Text = "Open File..."
        '
        'SaveFileToolStripMenuItem
        '
        Me.SaveFileToolStripMenuItem.Enabled = False
        Me.SaveFileToolStripMenuItem.Image = CType(resources.GetObject("SaveFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveFileToolStripMenuItem.Name = "SaveFileToolStripMenuItem"
        Me.SaveFileToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.SaveFileToolStripMenuItem.Text = "Save File..."
        '
        'SaveCurrentPageOnlyAsToolStripMenuItem
        '
        Me.SaveCurrentPageOnlyAsToolStripMenuItem.Enabled = False
        Me.SaveCurrentPageOnlyAsToolStripMenuItem.Name = "SaveCurrentPageOnlyAsToolStripMenuItem"
        Me.SaveCurrentPageOnlyAsToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.SaveCurrentPageOnlyAsToolStripMenuItem.Text = "Save Current Page Only As..."
        '
        'SaveRangeOfPagesToolStripMenuItem
        '
        Me.SaveRangeOfPagesToolStripMenuItem.Enabled = False
        Me.SaveRangeOfPagesToolStripMenuItem.Name = "SaveRangeOfPagesToolStripMenuItem"
        Me.SaveRangeOfPagesToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.SaveRangeOfPagesToolStripMenuItem.Text = "Save Range of Pages..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(225, 6)
        '
        'RestoreCurrentPageToolStripMenuItem
        '
        Me.RestoreCurrentPageToolStripMenuItem.Enabled = False
        Me.RestoreCurrentPageToolStripMenuItem.Image = CType(resources.GetObject("RestoreCurrentPageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RestoreCurrentPageToolStripMenuItem.Name = "RestoreCurrentPageToolStripMenuItem"
        Me.RestoreCurrentPageToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.RestoreCurrentPageToolStripMenuItem.Text = "Restore Current Page"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(225, 6)
        '
        'PrintPageToolStripMenuItem
        '
        Me.PrintPageToolStripMenuItem.Enabled = False
        Me.PrintPageToolStripMenuItem.Image = CType(resources.GetObject("PrintPageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPageToolStripMenuItem.Name = "PrintPageToolStripMenuItem"
        Me.PrintPageToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.PrintPageToolStripMenuItem.Text = "Print this Page..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Image = CType(resources.GetObject("SetupToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.SetupToolStripMenuItem.Text = "Setup..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(225, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MakeCurrentPageMonochromeToolStripMenuItem, Me.CopyToClipboardToolStripMenuItem, Me.ToolStripMenuItemCrop})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'MakeCurrentPageMonochromeToolStripMenuItem
        '
        Me.MakeCurrentPageMonochromeToolStripMenuItem.Image = CType(resources.GetObject("MakeCurrentPageMonochromeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MakeCurrentPageMonochromeToolStripMenuItem.Name = "MakeCurrentPageMonochromeToolStripMenuItem"
        Me.MakeCurrentPageMonochromeToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.MakeCurrentPageMonochromeToolStripMenuItem.Text = "Make Current Page Monochrome"
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Image = CType(resources.GetObject("CopyToClipboardToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'ToolStripMenuItemCrop
        '
        Me.ToolStripMenuItemCrop.Name = "ToolStripMenuItemCrop"
        Me.ToolStripMenuItemCrop.Size = New System.Drawing.Size(241, 22)
        Me.ToolStripMenuItemCrop.Text = "Crop Image"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.AboutToolStripMenuItem, Me.RegisterToolStripMenuItem})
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
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Image = CType(resources.GetObject("RegisterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.RegisterToolStripMenuItem.Text = "Register..."
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripButton, Me.SaveToolStripButton, Me.HelpToolStripButton, Me.ToolStripLabel1, Me.ToolStripButtonPageFirst, Me.ToolStripButtonPagePrevious, Me.ToolStripButtonPageNext, Me.ToolStripButtonPageLast, Me.ToolStripButtonPageOther, Me.ToolStripLabel})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1184, 25)
        Me.ToolStrip2.TabIndex = 58
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        Me.OpenToolStripButton.ToolTipText = "Open File"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        Me.SaveToolStripButton.ToolTipText = "Save File"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.AutoSize = False
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(60, 1, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(36, 22)
        Me.ToolStripLabel1.Text = "Pages"
        '
        'ToolStripButtonPageFirst
        '
        Me.ToolStripButtonPageFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPageFirst.Enabled = False
        Me.ToolStripButtonPageFirst.Image = CType(resources.GetObject("ToolStripButtonPageFirst.Image"), System.Drawing.Image)
        Me.ToolStripButtonPageFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPageFirst.Name = "ToolStripButtonPageFirst"
        Me.ToolStripButtonPageFirst.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPageFirst.Text = "ToolStripButton1"
        Me.ToolStripButtonPageFirst.ToolTipText = "First Page"
        '
        'ToolStripButtonPagePrevious
        '
        Me.ToolStripButtonPagePrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPagePrevious.Enabled = False
        Me.ToolStripButtonPagePrevious.Image = CType(resources.GetObject("ToolStripButtonPagePrevious.Image"), System.Drawing.Image)
        Me.ToolStripButtonPagePrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPagePrevious.Name = "ToolStripButtonPagePrevious"
        Me.ToolStripButtonPagePrevious.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPagePrevious.Text = "ToolStripButton2"
        Me.ToolStripButtonPagePrevious.ToolTipText = "Prior Page"
        '
        'ToolStripButtonPageNext
        '
        Me.ToolStripButtonPageNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPageNext.Enabled = False
        Me.ToolStripButtonPageNext.Image = CType(resources.GetObject("ToolStripButtonPageNext.Image"), System.Drawing.Image)
        Me.ToolStripButtonPageNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPageNext.Name = "ToolStripButtonPageNext"
        Me.ToolStripButtonPageNext.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPageNext.Text = "ToolStripButton3"
        Me.ToolStripButtonPageNext.ToolTipText = "Next Page"
        '
        'ToolStripButtonPageLast
        '
        Me.ToolStripButtonPageLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPageLast.Enabled = False
        Me.ToolStripButtonPageLast.Image = CType(resources.GetObject("ToolStripButtonPageLast.Image"), System.Drawing.Image)
        Me.ToolStripButtonPageLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPageLast.Name = "ToolStripButtonPageLast"
        Me.ToolStripButtonPageLast.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPageLast.Text = "ToolStripButton4"
        Me.ToolStripButtonPageLast.ToolTipText = "Last Page"
        '
        'ToolStripButtonPageOther
        '
        Me.ToolStripButtonPageOther.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPageOther.Enabled = False
        Me.ToolStripButtonPageOther.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonPageOther.ForeColor = System.Drawing.Color.Green
        Me.ToolStripButtonPageOther.Image = CType(resources.GetObject("ToolStripButtonPageOther.Image"), System.Drawing.Image)
        Me.ToolStripButtonPageOther.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPageOther.Name = "ToolStripButtonPageOther"
        Me.ToolStripButtonPageOther.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPageOther.ToolTipText = "Select Page"
        '
        'ToolStripLabel
        '
        Me.ToolStripLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel.ForeColor = System.Drawing.Color.Maroon
        Me.ToolStripLabel.Margin = New System.Windows.Forms.Padding(16, 1, 0, 2)
        Me.ToolStripLabel.Name = "ToolStripLabel"
        Me.ToolStripLabel.Size = New System.Drawing.Size(284, 22)
        Me.ToolStripLabel.Text = "Edit all pages that need editing BEFORE you save the file!"
        Me.ToolStripLabel.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ContextMenuStripPath
        '
        Me.ContextMenuStripPath.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinishPathToolStripMenuItem, Me.FinishPathWithArrowToolStripMenuItem, Me.FinishPathColorFillToolStripMenuItem, Me.FinishPathColorFillSelectColorToolStripMenuItem, Me.FinishPathHatchFillToolStripMenuItem, Me.FinishPathHatchFillSelectColorToolStripMenuItem, Me.ToolStripSeparator5, Me.CancelPathToolStripMenuItem})
        Me.ContextMenuStripPath.Name = "ContextMenuStripPath"
        Me.ContextMenuStripPath.Size = New System.Drawing.Size(271, 164)
        '
        'FinishPathToolStripMenuItem
        '
        Me.FinishPathToolStripMenuItem.Name = "FinishPathToolStripMenuItem"
        Me.FinishPathToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathToolStripMenuItem.Text = "Finish Path"
        '
        'FinishPathWithArrowToolStripMenuItem
        '
        Me.FinishPathWithArrowToolStripMenuItem.Name = "FinishPathWithArrowToolStripMenuItem"
        Me.FinishPathWithArrowToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathWithArrowToolStripMenuItem.Text = "Finish Path with Arrow"
        '
        'FinishPathColorFillToolStripMenuItem
        '
        Me.FinishPathColorFillToolStripMenuItem.Name = "FinishPathColorFillToolStripMenuItem"
        Me.FinishPathColorFillToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathColorFillToolStripMenuItem.Text = "Finish Path - Color Fill"
        '
        'FinishPathColorFillSelectColorToolStripMenuItem
        '
        Me.FinishPathColorFillSelectColorToolStripMenuItem.Name = "FinishPathColorFillSelectColorToolStripMenuItem"
        Me.FinishPathColorFillSelectColorToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathColorFillSelectColorToolStripMenuItem.Text = "FinishPath - Color Fill (Select Color)..."
        '
        'FinishPathHatchFillToolStripMenuItem
        '
        Me.FinishPathHatchFillToolStripMenuItem.Name = "FinishPathHatchFillToolStripMenuItem"
        Me.FinishPathHatchFillToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathHatchFillToolStripMenuItem.Text = "Finish Path - Hatch Fill..."
        '
        'FinishPathHatchFillSelectColorToolStripMenuItem
        '
        Me.FinishPathHatchFillSelectColorToolStripMenuItem.Name = "FinishPathHatchFillSelectColorToolStripMenuItem"
        Me.FinishPathHatchFillSelectColorToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.FinishPathHatchFillSelectColorToolStripMenuItem.Text = "Finish Path - Hatch Fill (Select Color)..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(267, 6)
        '
        'CancelPathToolStripMenuItem
        '
        Me.CancelPathToolStripMenuItem.Name = "CancelPathToolStripMenuItem"
        Me.CancelPathToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.CancelPathToolStripMenuItem.Text = "Cancel Path"
        '
        'LinkLabelPDFMarkup
        '
        Me.LinkLabelPDFMarkup.AutoSize = True
        Me.LinkLabelPDFMarkup.Location = New System.Drawing.Point(12, 563)
        Me.LinkLabelPDFMarkup.Name = "LinkLabelPDFMarkup"
        Me.LinkLabelPDFMarkup.Size = New System.Drawing.Size(76, 13)
        Me.LinkLabelPDFMarkup.TabIndex = 59
        Me.LinkLabelPDFMarkup.TabStop = True
        Me.LinkLabelPDFMarkup.Text = "PDF Markup..."
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1184, 646)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.PictureBoxMaster)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.LinkLabelPDFMarkup)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.PictureBoxMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ContextMenuStripPath.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
