Public Class provaCtrlSize
    Inherits System.Windows.Forms.Form
End Class
