Partial Public Class AvisIncompatibilitat

#Region " Windows Forms Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' True when the user ticked CBNoAnyMore, so the warning is not shown again.
    ''' </summary>
    Public ReadOnly Property noMoreAvisos() As Boolean
        Get
            Return CBNoAnyMore.Checked
        End Get
    End Property

    Private Sub AvisIncompatibilitat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        canviIdiomaFormulari("Avis", Idioma, 0)
    End Sub

    Private Sub botAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botAceptar.Click
        Me.Close()
    End Sub

End Class
