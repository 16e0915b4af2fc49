Public Class toolbargen

    ''' <summary>
    ''' Controls exist only after InitializeComponent runs; touch none before it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dans cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

End Class
