Option Strict Off
Option Explicit On
Public Class ShowErrorsEdicio

	Public Sub New()
		MyBase.New()

		'Aquesta crida és exigida pel Disseny de Windows Forms.
		InitializeComponent()

		'Afegir el codi d'inicialització després de la crida a InitializeComponent
	End Sub

	Private NomFile As String 'full del file deprésde (exporta etc.)

	Private Sub ShowErrorsEdicio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		adaptaSizeScreenForm(Me, False)
		canviIdiomaFormulari("ShowErrorsEdicio", Idioma, 0)
		'perque després deLoad
		Timer.Start()
	End Sub

    ''' <summary>
    ''' Also closes the form when it is shown modeless, where the button's Cancel DialogResult alone
    ''' would not.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    Private Sub BtnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImprimir.Click
    End Sub

    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
		' Stop first so this runs only once, filling the texts on the first tick after Load has
		' finished.
		Timer.Stop()
		TBInstruccionsOnError.Text = msg(111)
		TBErrorsEdicio.Text = StrDescrErrors
		BtnCerrar.Focus()
	End Sub
End Class
