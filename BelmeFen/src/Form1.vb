Imports System.Drawing.Drawing2D
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Shapes


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run before this body, so the dialog forms created with New in the field
    ''' list already exist when InitializeComponent runs; any control field below is only usable
    ''' after InitializeComponent has built it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed resources are released only when disposing is True, meaning the call came from
    ''' Dispose rather than the finalizer; MyBase.Dispose runs in both cases so the base form can
    ''' release its own handle.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' On the finalizer path other managed objects may already be finalized, so nothing besides
        ' the base call is touched then.
        If disposing Then
            ' The components container can be Nothing when no component has been added to it,
            ' hence the check before disposing it.
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Container for designer components that need disposal; it is released as a whole by Dispose
    ''' above.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses, and the handlers follow the
    ''' field if it is reassigned to a new control.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents MainMenu2 As System.Windows.Forms.MainMenu
    Friend WithEvents ButtonRotate As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' GraphicsPath is IDisposable, so replacing this path with a new one leaves the old one to be
    ''' disposed by whoever swaps it.
    ''' </summary>
    Private pth2 As System.Drawing.Drawing2D.GraphicsPath
    Private pointfreehand As Point
    ''' <summary>
    ''' A Graphics obtained for drawing is tied to its surface and should not outlive it; this field
    ''' keeps one between events.
    ''' </summary>
    Private g_freehand As System.Drawing.Graphics
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A factor of 1 means no scaling; multiplying coordinates by it converts between unscaled and
    ''' displayed positions.
    ''' </summary>
    Private zoom_factor As Single = 1
    Private resolutionx As Integer = 96
    Private g_path As System.Drawing.Graphics
    ''' <summary>
    ''' Both points share one declaration and default to (0, 0) until assigned.
    ''' </summary>
    Private pathpt1, pathpt2 As PointF
    ''' <summary>
    ''' Each dialog form is created once with the main form and reused, so values entered in one use
    ''' remain on the form for the next.
    ''' </summary>
    Private frmText As New FormText
    Private frmCurvedText As New Formcurvedtext2
    Private frmWatermark As New FormWatermark
    Private frmStamp As New FormStamp
    Private frmImage As New FormImage
    Private frmHatchFill As New FormHatchFill
    Private frmBalloon As New FormBalloon
    ''' <summary>
    ''' Unlike the other dialog forms this one has no New, so it stays Nothing until code assigns an
    ''' instance, and it must be checked or created before use.
    ''' </summary>
    Private frmPasswordEnter As FormPasswordEnter
    Private frmTransparency As New FormTransparency
    ''' <summary>
    ''' Color fields default to Color.Empty, which is not the same as black or transparent, until a
    ''' value is assigned.
    ''' </summary>
    Private fillcolor As Color
    Private highlightcolor As Color
    Private drawcolor As Color
    ''' <summary>
    ''' Starts at 0 until set; a Pen created with width 0 draws one pixel wide in GDI+.
    ''' </summary>
    Private linethickness As Single
    ''' <summary>
    ''' Three Point fields in one declaration, each starting at (0, 0).
    ''' </summary>
    Private pt_start, pt_end, point2screen As Point
    Private pathclosed As Boolean
    Private applicationname, licensecode As String
    Private demoversion As Boolean
    Private maxpanelsize As Size
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it a
    ''' size.
    ''' </summary>
    Private layers() As String
    ''' <summary>
    ''' Bitmaps hold unmanaged image memory; replacing one of these fields without disposing the old
    ''' bitmap keeps that memory until finalization.
    ''' </summary>
    Private sourceimage As Bitmap
    ''' <summary>
    ''' Int32 and Integer are the same type in VB, so this count and currentpage can be compared
    ''' directly.
    ''' </summary>
    Private nrpagessource As Int32
    Private bmp_imgsource As Bitmap
    Private sourcefile As String
    Private currentpage As Int32
    Private destfile As String
    Private userpassword As String
    Private cursorpen As Cursor
    Private cursorbullet As Cursor
    Private tempfile As String
    ''' <summary>
    ''' Rectangle is a value type, so assigning it copies the bounds rather than sharing them.
    ''' </summary>
    Private arcrectangle As Rectangle
    Private printbmp As Bitmap
    'Textselect
    Private dragstart As Point
    ''' <summary>
    ''' Starts as Rectangle.Empty, with zero width and height, until a drag sets it.
    ''' </summary>
    Private dragrectangle As Rectangle
    ''' <summary>
    ''' The upper bound 999 gives 1000 slots indexed 0 to 999, and the other arrays declared with
    ''' (999) have the same bounds, so one index can address the matching slot in each; any index of
    ''' 1000 or more raises IndexOutOfRangeException.
    ''' </summary>
    Private SPath(999) As GraphicsPath
    ''' <summary>
    ''' Reference-type slots start as Nothing, so a slot must be filled before its Pen, brush or
    ''' path is used.
    ''' </summary>
    Private SPen(999) As Pen
    Private SBrush(999) As SolidBrush
    Private SBrushHatch(999) As HatchBrush
    ''' <summary>
    ''' Boolean slots start as False and Point slots as (0, 0), so an unused index reads as not
    ''' filled, not closed and not offset.
    ''' </summary>
    Private SFillPath(999) As Boolean
    Private SClosePath(999) As Boolean
    Private SPathOffset(999) As Point
    Private SHatch(999) As Boolean
    Private TIFFJPEGcompression(999) As Boolean
    Private lastsavedfile As String = ""
    ''' <summary>
    ''' These slots hold PDF4NET graphics objects with the same 0 to 999 bounds as the
    ''' System.Drawing arrays above, so a PDF path, pen and brush can sit at the same index as the
    ''' GDI+ objects.
    ''' </summary>
    Private O2SPath(999) As PDFPath
    Private O2SPen(999) As PDFPen
    ''' <summary>
    ''' PDFBrush is declared here rather than a more specific brush type, so a slot can hold any
    ''' brush kind the PDF4NET library derives from it.
    ''' </summary>
    Private O2SBrush(999) As PDFBrush
    Private O2SFillPath(999) As Boolean
    Private O2SClosePath(999) As Boolean
    Private O2SPathOffset(999) As Point
    ''' <summary>
    ''' GraphicsPath slots start as Nothing; each filled slot owns disposable GDI+ resources.
    ''' </summary>
    Private PathsCollection(999) As GraphicsPath
    ''' <summary>
    ''' PointF is a value structure, so every slot already holds (0, 0) rather than Nothing.
    ''' </summary>
    Private PointsCollection(999) As PointF
    ''' <summary>
    ''' String slots start as Nothing, not as empty strings, so string methods called on an unset
    ''' slot raise NullReferenceException.
    ''' </summary>
    Private O2SWatermark(999) As String
    Private hatchfill As Boolean
    Private asTIFF As Boolean
    Private temp_pagefile As String
    Private temp_pagefolder As String
    ''' <summary>
    ''' Starts as False, the default for a Boolean field, until code sets it.
    ''' </summary>
    Private savedfile As Boolean
    Private cmd As String
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Private originalbits As Integer = 24
    Friend WithEvents ButtonDrawLine As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawFreehand As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawArrow As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxFillRectangle As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRoundedCorners As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonDrawRectangle As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxFillEllipse As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonDrawEllipse As System.Windows.Forms.Button
    Friend WithEvents CheckBoxFillBullet As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonDrawBullet As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawHighlight As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonDrawRedact As System.Windows.Forms.Button
    Friend WithEvents RadioButtonRedactWhite As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRedactBlack As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonDrawBallon As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawImage As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawStamp As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawText As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonPointer As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxThickness As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSelectDrawColor As System.Windows.Forms.Button
    Friend WithEvents LabelDrawColor As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectFillColor As System.Windows.Forms.Button
    Friend WithEvents LabelFillColor As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RotateObject90DegreesClockwiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateObject90DegreesCounterClockwiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateObject180DegreesUpsideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateObjectClockwiseSpecifyAngleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateObjectCounterClockwiseSpecifyAngleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ButtonSendtoBack As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectHighlightColor As System.Windows.Forms.Button
    Friend WithEvents LabelHighlightColor As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonDrawWatermark As System.Windows.Forms.Button
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonTransparency As System.Windows.Forms.Button
    Friend WithEvents PictureBoxMaster As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteObjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ButtonDrawCurvedText As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentPageOnlyAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveRangeOfPagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreCurrentPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MakeCurrentPageMonochromeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButtonPageFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPagePrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPageNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPageLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPageOther As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' PrintDialog and PrintDocument work as a pair: the dialog edits printer settings and the
    ''' document raises PrintPage to render each page.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents checkboxAddArrowFreehand As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCrop As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemCrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonCommit As System.Windows.Forms.Button
    Friend WithEvents RotatePerLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPath As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FinishPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishPathWithArrowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishPathColorFillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishPathColorFillSelectColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishPathHatchFillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishPathHatchFillSelectColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog2 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonPathStart As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LinkLabelPDFMarkup As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' As with the other WithEvents items, a menu entry's Click handler is bound through a Handles
    ''' clause on this field.
    ''' </summary>
    Friend WithEvents CancelRotationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
