' Stand-in for Victor, a Windows image-processing DLL that cannot be had here, and its VB
' declarations: only the members BelmeFen calls. An image (imgdes) is a buffer of rows stored
' bottom-up, buffwidth bytes a row padded to 4, of 1, 8 (palette) or 24 bits a pixel (24-bit
' pixels are blue, green, red). TIFF files are read and written with BitMiracle.LibTiff.NET,
' GIF files with System.Drawing. Functions return 0 on success, a negative code on failure.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports BitMiracle.LibTiff.Classic

Public Module victor

    Public Const BAD_RANGE As Integer = -1
    Public Const BAD_OPN As Integer = -4
    Public Const BAD_BPP As Integer = -8

    ''' <summary>
    ''' Unlike Victor's imgdes, this one has no stx, sty, endx and endy image area, so every
    ''' function in this stub works on the whole image.
    ''' </summary>
    Public Class imgdes
        ''' <summary>Address of the first byte of the buffer (its bottom row).</summary>
        Public ibuff As Long
        Public buffwidth As Integer
        Friend width, height, bits As Integer
        Friend palette(255) As Color
        Friend buffer() As Byte
        Friend pin As GCHandle

        ''' <summary>A handle to a copy of the image, for Image.FromHbitmap.</summary>
        Public ReadOnly Property hBitmap As IntPtr
            Get
                ' In this stub each read builds a new GDI bitmap from a copy of the buffer, so
                ' each read gives a separate handle. In Victor, hBitmap is a field of the image
                ' descriptor that holds the handle of the image's own bitmap.
                Return ToBitmap(Me).GetHbitmap()
            End Get
        End Property
    End Class

    Public Structure BITMAPINFOHEADER
        Public biWidth As Integer
        Public biHeight As Integer
        Public biBitCount As Short
        Public biXPelsPerMeter As Integer
        Public biYPelsPerMeter As Integer
    End Structure

    Public Structure TiffData
        Public width As Integer
        Public length As Integer
        Public vbitcount As Integer
        Public comp As Integer
    End Structure

    Public vimage As New imgdes
    Public vimage2 As New imgdes
    Public vimage3 As New imgdes

    Private xresolution As Integer = 96
    Private yresolution As Integer = 96
    Private resolutionunit As Integer = 2

    Public Function allocimage(ByVal img As imgdes, ByVal width As Integer, ByVal height As Integer, ByVal bits As Integer) As Integer
        If width <= 0 Or height <= 0 Then Return BAD_RANGE
        If bits = 32 Then bits = 24
        If bits <> 1 And bits <> 8 And bits <> 24 Then Return BAD_BPP
        If img.buffwidth <> 0 Then freeimage(img)
        img.width = width : img.height = height : img.bits = bits
        img.buffwidth = ((width * bits + 31) \ 32) * 4
        img.buffer = New Byte(img.buffwidth * height - 1) {}
        img.pin = GCHandle.Alloc(img.buffer, GCHandleType.Pinned)
        img.ibuff = img.pin.AddrOfPinnedObject().ToInt64()
        ' 1-bit images are black (0) and white (1); 8-bit images start with a gray ramp.
        For i As Integer = 0 To 255
            img.palette(i) = Color.FromArgb(i, i, i)
        Next
        If bits = 1 Then img.palette(1) = Color.White
        Return 0
    End Function

    Public Sub freeimage(ByVal img As imgdes)
        If img.pin.IsAllocated Then img.pin.Free()
        img.buffer = Nothing
        img.ibuff = 0
        img.buffwidth = 0
    End Sub

    Public Function copyimage(ByVal src As imgdes, ByVal dest As imgdes) As Integer
        If src.width <> dest.width Or src.height <> dest.height Or src.bits <> dest.bits Then Return BAD_RANGE
        Array.Copy(src.buffer, dest.buffer, src.buffer.Length)
        Array.Copy(src.palette, dest.palette, 256)
        Return 0
    End Function

    Public Sub CopyData(ByVal dest As Long, ByVal src As Long, ByVal count As Integer)
        If count <= 0 Then Exit Sub
        Dim temp(count - 1) As Byte
        Marshal.Copy(New IntPtr(src), temp, 0, count)
        Marshal.Copy(temp, 0, New IntPtr(dest), count)
    End Sub

#Region " BMP "

    Public Function bmpinfo(ByVal filename As String, ByRef info As BITMAPINFOHEADER) As Integer
        Try
            Dim data() As Byte = File.ReadAllBytes(filename)
            If data(0) <> AscW("B"c) Or data(1) <> AscW("M"c) Then Return BAD_OPN
            info.biWidth = BitConverter.ToInt32(data, 18)
            info.biHeight = Math.Abs(BitConverter.ToInt32(data, 22))
            info.biBitCount = BitConverter.ToInt16(data, 28)
            info.biXPelsPerMeter = BitConverter.ToInt32(data, 38)
            info.biYPelsPerMeter = BitConverter.ToInt32(data, 42)
            Return 0
        Catch ex As Exception
            Return BAD_OPN
        End Try
    End Function

    ''' <summary>Loads an uncompressed BMP into an image allocated to its size and depth.</summary>
    Public Function loadbmp(ByVal filename As String, ByVal img As imgdes) As Integer
        Try
            Dim data() As Byte = File.ReadAllBytes(filename)
            Dim offset As Integer = BitConverter.ToInt32(data, 10)
            Dim headersize As Integer = BitConverter.ToInt32(data, 14)
            Dim height As Integer = BitConverter.ToInt32(data, 22)
            Dim bits As Integer = BitConverter.ToInt16(data, 28)
            If bits <> img.bits Or BitConverter.ToInt32(data, 30) <> 0 Then Return BAD_BPP
            If bits <= 8 Then
                Dim colors As Integer = BitConverter.ToInt32(data, 46)
                If colors = 0 Then colors = 1 << bits
                For i As Integer = 0 To colors - 1
                    Dim p As Integer = 14 + headersize + i * 4
                    img.palette(i) = Color.FromArgb(data(p + 2), data(p + 1), data(p))
                Next
            End If
            For row As Integer = 0 To img.height - 1
                ' A negative height marks a file stored top-down.
                Dim target As Integer = If(height < 0, img.height - 1 - row, row)
                Array.Copy(data, offset + row * img.buffwidth, img.buffer, target * img.buffwidth, img.buffwidth)
            Next
            Return 0
        Catch ex As Exception
            Return BAD_OPN
        End Try
    End Function

#End Region

#Region " TIFF "

    Private Function field(ByVal t As Tiff, ByVal tag As TiffTag, ByVal missing As Integer) As Integer
        Dim value() As FieldValue = t.GetFieldDefaulted(tag)
        If value Is Nothing Then Return missing
        Return value(0).ToInt()
    End Function

    Private Function opentiff(ByVal filename As String, ByVal index As Integer) As Tiff
        Dim t As Tiff = Tiff.Open(filename, "r")
        If t Is Nothing Then Return Nothing
        If Not t.SetDirectory(CShort(index)) Then t.Dispose() : Return Nothing
        Return t
    End Function

    Public Function tiffinfopagebyindex(ByVal filename As String, ByRef info As TiffData, ByVal index As Integer) As Integer
        Using t As Tiff = opentiff(filename, index)
            If t Is Nothing Then Return BAD_OPN
            info.width = field(t, TiffTag.IMAGEWIDTH, 0)
            info.length = field(t, TiffTag.IMAGELENGTH, 0)
            Dim bits As Integer = field(t, TiffTag.BITSPERSAMPLE, 1) * field(t, TiffTag.SAMPLESPERPIXEL, 1)
            info.vbitcount = If(bits = 1, 1, If(bits = 8, 8, 24))
            info.comp = field(t, TiffTag.COMPRESSION, 1)
        End Using
        Return 0
    End Function

    ''' <summary>Resolution of a page; 96 dpi where the page names none.</summary>
    Public Function tiffgetxyresolutionpagebyindex(ByVal filename As String, ByRef xres As Integer, ByRef yres As Integer, ByRef resunit As Integer, ByVal index As Integer) As Integer
        Using t As Tiff = opentiff(filename, index)
            If t Is Nothing Then Return BAD_OPN
            Dim x() As FieldValue = t.GetField(TiffTag.XRESOLUTION)
            Dim y() As FieldValue = t.GetField(TiffTag.YRESOLUTION)
            xres = If(x Is Nothing, 96, CInt(x(0).ToFloat()))
            yres = If(y Is Nothing, xres, CInt(y(0).ToFloat()))
            resunit = field(t, TiffTag.RESOLUTIONUNIT, 2)
        End Using
        Return 0
    End Function

    ''' <summary>The number of pages in totalpages, and the first page's index in pages.</summary>
    Public Function tiffgetpageinfo(ByVal filename As String, ByRef totalpages As Integer, ByRef pages As Integer, ByVal elements As Integer) As Integer
        Using t As Tiff = Tiff.Open(filename, "r")
            If t Is Nothing Then Return BAD_OPN
            ' In Victor, tiffgetpageinfo fills an array of page numbers of up to elements entries.
            ' Here elements is ignored and pages only receives 0.
            totalpages = t.NumberOfDirectories()
            pages = 0
        End Using
        Return 0
    End Function

    Public Function loadtifpagebyindex(ByVal filename As String, ByVal img As imgdes, ByVal index As Integer) As Integer
        Using t As Tiff = opentiff(filename, index)
            If t Is Nothing Then Return BAD_OPN
            Dim photo As Integer = field(t, TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
            Dim w As Integer = img.width, h As Integer = img.height
            If img.bits = 24 Then
                ' ReadRGBAImage decodes every colour kind (JPEG and YCbCr included), bottom row first.
                Dim raster(w * h - 1) As Integer
                If Not t.ReadRGBAImage(w, h, raster) Then Return BAD_OPN
                For y As Integer = 0 To h - 1
                    For x As Integer = 0 To w - 1
                        Dim p As Integer = raster(y * w + x), q As Integer = y * img.buffwidth + x * 3
                        img.buffer(q) = CByte(Tiff.GetB(p)) : img.buffer(q + 1) = CByte(Tiff.GetG(p)) : img.buffer(q + 2) = CByte(Tiff.GetR(p))
                    Next
                Next
                Return 0
            End If
            Dim line(t.ScanlineSize() - 1) As Byte
            For y As Integer = 0 To h - 1
                t.ReadScanline(line, y)
                Array.Copy(line, 0, img.buffer, (h - 1 - y) * img.buffwidth, Math.Min(line.Length, img.buffwidth))
            Next
            If photo = Photometric.PALETTE Then
                Dim map() As FieldValue = t.GetField(TiffTag.COLORMAP)
                Dim r() As Short = map(0).ToShortArray(), g() As Short = map(1).ToShortArray(), b() As Short = map(2).ToShortArray()
                For i As Integer = 0 To Math.Min(255, r.Length - 1)
                    img.palette(i) = Color.FromArgb((r(i) >> 8) And 255, (g(i) >> 8) And 255, (b(i) >> 8) And 255)
                Next
            ElseIf photo = Photometric.MINISWHITE Then
                Dim top As Integer = If(img.bits = 1, 1, 255)
                For i As Integer = 0 To top
                    Dim v As Integer = 255 - i * 255 \ top
                    img.palette(i) = Color.FromArgb(v, v, v)
                Next
            End If
            Return 0
        End Using
    End Function

    ''' <summary>A TIFF colour map entry: 0 to 255 spread over 16 bits, as a signed Short.</summary>
    Private Function colormapvalue(ByVal v As Integer) As Short
        v = v * 257
        Return CShort(If(v > 32767, v - 65536, v))
    End Function

    Public Sub tiffsetxyresolution(ByVal xres As Integer, ByVal yres As Integer, ByVal resunit As Integer)
        xresolution = xres : yresolution = yres : resolutionunit = resunit
    End Sub

    ''' <summary>
    ''' Appends the image to filename as a new page (the file is made when missing), at the last
    ''' resolution set by tiffsetxyresolution. cmp: 84 CCITT G4 (1-bit images), 87 JPEG
    ''' (24-bit images), otherwise LZW.
    ''' </summary>
    Public Function savetifpage(ByVal filename As String, ByVal img As imgdes, ByVal cmp As Integer, ByVal page As Integer) As Integer
        If img.buffwidth = 0 Then Return BAD_RANGE
        Using t As Tiff = Tiff.Open(filename, If(File.Exists(filename), "a", "w"))
            If t Is Nothing Then Return BAD_OPN
            Dim w As Integer = img.width, h As Integer = img.height
            t.SetField(TiffTag.IMAGEWIDTH, w)
            t.SetField(TiffTag.IMAGELENGTH, h)
            t.SetField(TiffTag.BITSPERSAMPLE, If(img.bits = 1, 1, 8))
            t.SetField(TiffTag.SAMPLESPERPIXEL, If(img.bits = 24, 3, 1))
            t.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
            t.SetField(TiffTag.ROWSPERSTRIP, h)
            t.SetField(TiffTag.SUBFILETYPE, FileType.PAGE)
            t.SetField(TiffTag.XRESOLUTION, CSng(xresolution))
            t.SetField(TiffTag.YRESOLUTION, CSng(yresolution))
            t.SetField(TiffTag.RESOLUTIONUNIT, resolutionunit)
            Dim invert As Boolean = False
            If img.bits = 1 Then
                ' G4 pages are stored 0 = white; the buffer's index 0 is its palette's first colour.
                invert = img.palette(0).GetBrightness() < img.palette(1).GetBrightness()
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
                t.SetField(TiffTag.COMPRESSION, If(cmp = 84, Compression.CCITTFAX4, Compression.LZW))
            ElseIf img.bits = 8 Then
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.PALETTE)
                Dim r(255) As Short, g(255) As Short, b(255) As Short
                For i As Integer = 0 To 255
                    r(i) = colormapvalue(img.palette(i).R)
                    g(i) = colormapvalue(img.palette(i).G)
                    b(i) = colormapvalue(img.palette(i).B)
                Next
                t.SetField(TiffTag.COLORMAP, r, g, b)
                t.SetField(TiffTag.COMPRESSION, Compression.LZW)
            Else
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                If cmp = 87 Then
                    t.SetField(TiffTag.COMPRESSION, Compression.JPEG)
                    t.SetField(TiffTag.JPEGQUALITY, 75)
                Else
                    t.SetField(TiffTag.COMPRESSION, Compression.LZW)
                End If
            End If
            Dim line(img.buffwidth - 1) As Byte
            For y As Integer = 0 To h - 1
                Array.Copy(img.buffer, (h - 1 - y) * img.buffwidth, line, 0, img.buffwidth)
                For x As Integer = 0 To line.Length - 1
                    If invert Then
                        line(x) = CByte(line(x) Xor 255)
                    ElseIf img.bits = 24 AndAlso x Mod 3 = 0 AndAlso x + 2 < line.Length Then
                        Dim blue As Byte = line(x) : line(x) = line(x + 2) : line(x + 2) = blue
                    End If
                Next
                If Not t.WriteScanline(line, y) Then Return BAD_OPN
            Next
            t.WriteDirectory()
        End Using
        Return 0
    End Function

#End Region

#Region " Colour "

    Private Function luminance(ByVal c As Color) As Integer
        Return (c.R * 299 + c.G * 587 + c.B * 114) \ 1000
    End Function

    Private Function rgbat(ByVal img As imgdes, ByVal x As Integer, ByVal y As Integer) As Color
        Dim q As Integer = y * img.buffwidth + x * 3
        Return Color.FromArgb(img.buffer(q + 2), img.buffer(q + 1), img.buffer(q))
    End Function

    Public Function colortogray(ByVal src As imgdes, ByVal dest As imgdes) As Integer
        If src.bits <> 24 Or dest.bits <> 8 Then Return BAD_BPP
        For y As Integer = 0 To src.height - 1
            For x As Integer = 0 To src.width - 1
                dest.buffer(y * dest.buffwidth + x) = CByte(luminance(rgbat(src, x, y)))
            Next
        Next
        For i As Integer = 0 To 255
            dest.palette(i) = Color.FromArgb(i, i, i)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Reduces a 24-bit image to at most colors palette entries: the image's own colours when it
    ''' has no more than that, else an even grid of levels per channel.
    ''' </summary>
    Public Function convertrgbtopal(ByVal colors As Integer, ByVal src As imgdes, ByVal dest As imgdes) As Integer
        If src.bits <> 24 Or dest.bits <> 8 Or colors < 2 Or colors > 256 Then Return BAD_RANGE
        Dim index As New Dictionary(Of Integer, Integer)
        For y As Integer = 0 To src.height - 1
            For x As Integer = 0 To src.width - 1
                Dim c As Integer = rgbat(src, x, y).ToArgb()
                If Not index.ContainsKey(c) Then
                    If index.Count = colors Then index = Nothing : Exit For
                    index(c) = index.Count
                    dest.palette(index(c)) = Color.FromArgb(c)
                End If
            Next
            If index Is Nothing Then Exit For
        Next
        Dim levels As Integer = 2
        While (levels + 1) ^ 3 <= colors : levels += 1 : End While
        If index Is Nothing Then
            For i As Integer = 0 To levels ^ 3 - 1
                dest.palette(i) = Color.FromArgb((i \ (levels * levels)) * 255 \ (levels - 1), ((i \ levels) Mod levels) * 255 \ (levels - 1), (i Mod levels) * 255 \ (levels - 1))
            Next
        End If
        For y As Integer = 0 To src.height - 1
            For x As Integer = 0 To src.width - 1
                Dim c As Color = rgbat(src, x, y)
                Dim value As Integer
                If index IsNot Nothing Then
                    value = index(c.ToArgb())
                Else
                    Dim r As Integer = (c.R * (levels - 1) + 127) \ 255, g As Integer = (c.G * (levels - 1) + 127) \ 255, b As Integer = (c.B * (levels - 1) + 127) \ 255
                    value = (r * levels + g) * levels + b
                End If
                dest.buffer(y * dest.buffwidth + x) = CByte(value)
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Turns an 8-bit image into black and white: mode 0 by a threshold at middle gray, any other
    ''' mode by Floyd-Steinberg error diffusion.
    ''' </summary>
    Public Function convert8bitto1bit(ByVal mode As Integer, ByVal src As imgdes, ByVal dest As imgdes) As Integer
        If src.bits <> 8 Or dest.bits <> 1 Then Return BAD_BPP
        Dim w As Integer = src.width, h As Integer = src.height
        Dim gray(w * h - 1) As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                gray(y * w + x) = luminance(src.palette(src.buffer(y * src.buffwidth + x)))
            Next
        Next
        Array.Clear(dest.buffer, 0, dest.buffer.Length)
        ' Rows are stored bottom-up, so the top row of the picture is the last row of the buffer.
        For y As Integer = h - 1 To 0 Step -1
            For x As Integer = 0 To w - 1
                Dim old As Integer = gray(y * w + x)
                Dim white As Boolean = old >= 128
                If white Then dest.buffer(y * dest.buffwidth + (x >> 3)) = dest.buffer(y * dest.buffwidth + (x >> 3)) Or CByte(128 >> (x And 7))
                If mode <> 0 Then
                    Dim err As Integer = old - If(white, 255, 0)
                    If x + 1 < w Then gray(y * w + x + 1) += err * 7 \ 16
                    If y > 0 Then
                        If x > 0 Then gray((y - 1) * w + x - 1) += err * 3 \ 16
                        gray((y - 1) * w + x) += err * 5 \ 16
                        If x + 1 < w Then gray((y - 1) * w + x + 1) += err \ 16
                    End If
                End If
            Next
        Next
        dest.palette(0) = Color.Black
        dest.palette(1) = Color.White
        Return 0
    End Function

#End Region

#Region " Geometry "

    ''' <summary>Mirrors the image left to right.</summary>
    Public Function mirrorimage(ByVal src As imgdes, ByVal dest As imgdes) As Integer
        If copyimage(src, dest) <> 0 Then Return BAD_RANGE
        For y As Integer = 0 To dest.height - 1
            For x As Integer = 0 To dest.width \ 2 - 1
                swappixels(dest, x, y, dest.width - 1 - x, y)
            Next
        Next
        Return 0
    End Function

    ''' <summary>Turns the image; only 180 degrees is supported.</summary>
    Public Function rotate(ByVal angle As Double, ByVal src As imgdes, ByVal dest As imgdes) As Integer
        ' Victor's rotate turns an image by any angle. This stub returns BAD_RANGE for every angle
        ' but exactly 180.
        If angle <> 180 OrElse copyimage(src, dest) <> 0 Then Return BAD_RANGE
        Dim total As Integer = dest.width * dest.height
        For i As Integer = 0 To total \ 2 - 1
            Dim j As Integer = total - 1 - i
            swappixels(dest, i Mod dest.width, i \ dest.width, j Mod dest.width, j \ dest.width)
        Next
        Return 0
    End Function

    Private Sub swappixels(ByVal img As imgdes, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim b() As Byte = img.buffer
        If img.bits = 1 Then
            Dim p As Integer = y1 * img.buffwidth + (x1 >> 3), q As Integer = y2 * img.buffwidth + (x2 >> 3)
            Dim m1 As Integer = 128 >> (x1 And 7), m2 As Integer = 128 >> (x2 And 7)
            Dim v1 As Boolean = (b(p) And m1) <> 0, v2 As Boolean = (b(q) And m2) <> 0
            b(p) = CByte(If(v2, b(p) Or m1, b(p) And Not m1))
            b(q) = CByte(If(v1, b(q) Or m2, b(q) And Not m2))
        Else
            Dim size As Integer = img.bits \ 8
            For k As Integer = 0 To size - 1
                Dim p As Integer = y1 * img.buffwidth + x1 * size + k, q As Integer = y2 * img.buffwidth + x2 * size + k
                Dim t As Byte = b(p) : b(p) = b(q) : b(q) = t
            Next
        End If
    End Sub

#End Region

    ''' <summary>A System.Drawing copy of the image, top row first, with its palette.</summary>
    Friend Function ToBitmap(ByVal img As imgdes) As Bitmap
        Dim format As PixelFormat = If(img.bits = 1, PixelFormat.Format1bppIndexed, If(img.bits = 8, PixelFormat.Format8bppIndexed, PixelFormat.Format24bppRgb))
        Dim bmp As New Bitmap(img.width, img.height, format)
        If img.bits <= 8 Then
            Dim pal As ColorPalette = bmp.Palette
            For i As Integer = 0 To pal.Entries.Length - 1
                pal.Entries(i) = img.palette(i)
            Next
            bmp.Palette = pal
        End If
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, img.width, img.height), ImageLockMode.WriteOnly, format)
        For y As Integer = 0 To img.height - 1
            Marshal.Copy(img.buffer, (img.height - 1 - y) * img.buffwidth, New IntPtr(data.Scan0.ToInt64() + y * data.Stride), Math.Min(img.buffwidth, data.Stride))
        Next
        bmp.UnlockBits(data)
        Return bmp
    End Function

    Public Function savegif(ByVal filename As String, ByVal img As imgdes) As Integer
        Try
            Using bmp As Bitmap = ToBitmap(img)
                bmp.Save(filename, ImageFormat.Gif)
            End Using
            Return 0
        Catch ex As Exception
            Return BAD_OPN
        End Try
    End Function

End Module
