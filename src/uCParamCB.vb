''' <summary>
''' Label takes 216 of the 240 pixels; the checkbox fills the rest.
''' </summary>
Public Class uCParamCB

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub CBAct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAct.CheckedChanged

    End Sub
End Class
