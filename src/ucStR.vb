''' <summary>
''' User control whose canviaIdioma sets its two labels from msg entries 220 and 221, depending on
''' the current Idioma value.
''' </summary>
Public Class ucStR

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Sub canviaIdioma()
        ' All three listed languages assign the same entries; any other Idioma value leaves the
        ' labels unchanged.
        Select Case Idioma
            Case "CATALA"
                Me.LblAlR.Text = msg(220)
                Me.LblStR.Text = msg(221)
            Case "ESPAÑOL"
                Me.LblAlR.Text = msg(220)
                Me.LblStR.Text = msg(221)
            Case "ENGLISH"
                Me.LblAlR.Text = msg(220)
                Me.LblStR.Text = msg(221)
        End Select

    End Sub
End Class
