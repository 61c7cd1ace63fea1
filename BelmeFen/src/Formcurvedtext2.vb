''' <summary>
''' A form class declaring no controls, fields or handlers of its own.
''' </summary>
Public Class Formcurvedtext2
    Inherits System.Windows.Forms.Form

End Class
