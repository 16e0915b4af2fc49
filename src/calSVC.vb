Public Class calSVC
    Inherits System.Windows.Forms.Form

    Public Sub aplicaValors()
    End Sub
End Class
