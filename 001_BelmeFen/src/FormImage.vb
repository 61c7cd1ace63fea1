Public Class FormImage
    Inherits System.Windows.Forms.Form

End Class
