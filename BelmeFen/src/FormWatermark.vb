''' <summary>
''' A form class that adds nothing to System.Windows.Forms.Form.
''' </summary>
Public Class FormWatermark
    Inherits System.Windows.Forms.Form

End Class
