Public Class FormBalloon
    Inherits System.Windows.Forms.Form

End Class
