Imports VB = Microsoft.VisualBasic
Imports O2S.Components.PDF4NET

Imports O2S.Components.PDF4NET.PDFFile
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
