Imports VB = Microsoft.VisualBasic
Imports O2S.Components.PDF4NET

Imports O2S.Components.PDF4NET.PDFFile
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Tools "

    ''' <summary>Marks the button of the active tool (draw) and shows the colour and thickness
    ''' boxes while a drawing tool is active.</summary>
    Sub colorbuttons()
        Dim tools() As Button = {ButtonDrawLine, ButtonDrawArrow, ButtonDrawFreehand, ButtonDrawHighlight, ButtonDrawRectangle, ButtonDrawEllipse, ButtonDrawBullet, ButtonDrawRedact, ButtonCopy, ButtonCrop, ButtonPathStart, ButtonRotate}
        Dim modes() As String = {"line", "arrow", "freehand", "highlight", "rectangle", "ellipse", "bullet", "redact", "copy", "crop", "path", "rotate"}
        For i As Integer = 0 To tools.Length - 1
            If modes(i) = draw Then
                tools(i).BackColor = Color.LightSkyBlue
            Else
                tools(i).BackColor = SystemColors.Control
                tools(i).UseVisualStyleBackColor = True
            End If
        Next
        Dim drawing As Boolean = Array.IndexOf(New String() {"line", "arrow", "freehand", "rectangle", "ellipse", "bullet", "path"}, draw) >= 0
        GroupBox3.Visible = drawing
        GroupBox4.Visible = drawing
    End Sub

    ''' <summary>Ends the current tool.</summary>
    Sub setpointer()
        draw = ""
        colorbuttons()
        PictureBox1.Cursor = Cursors.Default
    End Sub

#End Region

#Region " Objects "

    ''' <summary>
    ''' Deletes object n: its picture stays, hidden and disabled, and its bitmap and kind are
    ''' cleared so that every loop skips it.
    ''' </summary>
    Sub deleteobject(ByVal n As Integer)
        If n < 0 Then Exit Sub
        If Not pict(n) Is Nothing Then
            pict(n).Visible = False
            pict(n).Enabled = False
        End If
        bmp_insert(n) = Nothing
        wininfo(n, 4) = ""
        If n = currentpict Then
            currentpict = -1
            ButtonRotate.Enabled = False
            ButtonTransparency.Enabled = False
            ButtonDelete.Enabled = False
            ButtonSendtoBack.Enabled = False
        End If
        If n = previouspict Then previouspict = -1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>Fills layers(0 To highestpicture) with the object numbers, lowest layer first.</summary>
    Sub createlayerlineup()
        ReDim layers(highestpicture)
        Dim order() As Integer = Enumerable.Range(0, highestpicture + 1).OrderBy(Function(n) Val(wininfo(n, 3))).ToArray()
        For i As Integer = 0 To highestpicture
            layers(i) = order(i).ToString
        Next
    End Sub

    ''' <summary>
    ''' The current object's bitmap turned counter-clockwise, as seen on screen, by angle degrees,
    ''' on a transparent canvas that fits it, at the same resolution.
    ''' </summary>
    Function rotateimage(ByVal angle As Single) As Bitmap
        Dim source As Bitmap = bmp_insert(currentpict)
        Dim radians As Double = angle * Math.PI / 180
        Dim cos As Double = Math.Abs(Math.Cos(radians)), sin As Double = Math.Abs(Math.Sin(radians))
        Dim w As Integer = Math.Max(1, CInt(Math.Round(source.Width * cos + source.Height * sin)))
        Dim h As Integer = Math.Max(1, CInt(Math.Round(source.Width * sin + source.Height * cos)))
        Dim rotated As New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
        rotated.SetResolution(source.HorizontalResolution, source.VerticalResolution)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(rotated)
            g.Clear(Color.Transparent)
            g.TranslateTransform(w / 2.0!, h / 2.0!)
            ' The y axis points down on screen, so a negative angle turns counter-clockwise.
            g.RotateTransform(-angle)
            g.DrawImage(source, -source.Width / 2.0!, -source.Height / 2.0!, source.Width, source.Height)
        End Using
        Return rotated
    End Function

#End Region

End Class
