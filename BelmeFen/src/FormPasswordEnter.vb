''' <summary>
''' A form class with no members of its own beyond a plain Form.
''' </summary>
Public Class FormPasswordEnter
    Inherits System.Windows.Forms.Form

End Class
