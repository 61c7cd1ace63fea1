''' <summary>
''' State shared by Form1, FormText and FormStamp. Objects (overlays) use slots 0 to 999;
''' -1 in currentpict, previouspict and highestpicture means "no object".
''' </summary>
Module ModuleGlobals

    Public frmMain As Form1
    Public ip As Bitmap
    Public pict(999) As PictureBox
    ''' <summary>Per object: 0 left, 1 top, 2 transparency percent, 3 layer, 4 kind,
    ''' 5 "1" = may rotate, 6 "0", 7 "1" = may set transparency.</summary>
    Public wininfo(999, 7) As String
    Public bmp_insert(999) As Bitmap
    Public currentpict As Integer = -1
    Public previouspict As Integer = -1
    Public highestpicture As Integer = -1
    Public layer As Integer
    Public scaling As Single = 1
    Public draw As String = ""
    Public savedpage As Boolean = True
    Public no_frame As Boolean
    Public reg As String
    Public almostwhite As Color
    Public textinsertcolor As Integer
    Public textinsertsize As Single
    Public laststamp As Integer
    Public defaultannotationtext As String = ""
    Public stamp_defaults As String
    Public TransparencyStamps As Integer

End Module
