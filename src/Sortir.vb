' Dialog that sets its label text from Idiomes.msg when it loads and records the user's button
' choice in fiAplicacio before closing: True for accept, False for cancel.
Partial Public Class Sortir

#Region " Windows Forms Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub


#End Region

    Private Sub Sortir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblSortida.Text = Idiomes.msg(125)
    End Sub

    Private Sub botAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botAceptar.Click
        ' Closing the form any other way leaves fiAplicacio unchanged, because only these two
        ' handlers assign it.
        fiAplicacio = True
        Me.Close()
    End Sub

    Private Sub botCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botCancelar.Click
        fiAplicacio = False
        Me.Close()
    End Sub

End Class
