' Stand-in for O2S.Components.PDF4NET, a PDF library that cannot be had here. BelmeFen's Form1
' only names these three types in its fields; its PDF files are written with PDFsharp.
Namespace Global.O2S.Components.PDF4NET.Graphics

    Public Class PDFPen
    End Class

    Public Class PDFBrush
    End Class

End Namespace

Namespace Global.O2S.Components.PDF4NET.Graphics.Shapes

    Public Class PDFPath
    End Class

End Namespace
