<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowErrorsEdicio
	Inherits System.Windows.Forms.Form

	'Substitució de Dispose del formulari per netejar la llista de components.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Requerida per al Disseny de Windows Forms
	Private components As System.ComponentModel.IContainer

	Friend WithEvents TBErrorsEdicio As System.Windows.Forms.TextBox
    Friend WithEvents DlgImprimir As System.Windows.Forms.PrintDialog
    Friend WithEvents BtnGuardar As System.Windows.Forms.Button
    Friend WithEvents BtnCerrar As System.Windows.Forms.Button
    Friend WithEvents TBInstruccionsOnError As System.Windows.Forms.TextBox
	Friend WithEvents BtnImprimir As System.Windows.Forms.Button
	Friend WithEvents Timer As System.Windows.Forms.Timer

	'NOTA: el procediment següent és necessari per al Disseny de Windows Forms
	'Es pot modificar fent servir el Disseny de Windows Forms.  
	'No ho modifiqui fent servir l'editor de codi.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ShowErrorsEdicio))
		Me.TBErrorsEdicio = New System.Windows.Forms.TextBox()
		Me.BtnCerrar = New System.Windows.Forms.Button()
		Me.DlgImprimir = New System.Windows.Forms.PrintDialog()
		Me.BtnImprimir = New System.Windows.Forms.Button()
		Me.BtnGuardar = New System.Windows.Forms.Button()
		Me.TBInstruccionsOnError = New System.Windows.Forms.TextBox()
		Me.Timer = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'TBErrorsEdicio
		'
		Me.TBErrorsEdicio.Location = New System.Drawing.Point(0, 88)
		Me.TBErrorsEdicio.Multiline = True
		Me.TBErrorsEdicio.Name = "TBErrorsEdicio"
		Me.TBErrorsEdicio.ReadOnly = True
		Me.TBErrorsEdicio.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TBErrorsEdicio.Size = New System.Drawing.Size(352, 232)
		Me.TBErrorsEdicio.TabIndex = 0
		Me.TBErrorsEdicio.Text = ""
		'
		'BtnCerrar
		'
		Me.BtnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BtnCerrar.Location = New System.Drawing.Point(128, 376)
		Me.BtnCerrar.Name = "BtnCerrar"
		Me.BtnCerrar.Size = New System.Drawing.Size(88, 32)
		Me.BtnCerrar.TabIndex = 1
		Me.BtnCerrar.Text = "Tancar"
		'
		'BtnImprimir
		'
		Me.BtnImprimir.Location = New System.Drawing.Point(232, 336)
		Me.BtnImprimir.Name = "BtnImprimir"
		Me.BtnImprimir.Size = New System.Drawing.Size(56, 32)
		Me.BtnImprimir.TabIndex = 2
		Me.BtnImprimir.Text = "Imprimir"
		Me.BtnImprimir.Visible = False
		'
		'BtnGuardar
		'
		Me.BtnGuardar.Location = New System.Drawing.Point(56, 336)
		Me.BtnGuardar.Name = "BtnGuardar"
		Me.BtnGuardar.Size = New System.Drawing.Size(56, 32)
		Me.BtnGuardar.TabIndex = 3
		Me.BtnGuardar.Text = "Guardar"
		Me.BtnGuardar.Visible = False
		'
		'TBInstruccionsOnError
		'
		Me.TBInstruccionsOnError.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TBInstruccionsOnError.Multiline = True
		Me.TBInstruccionsOnError.Name = "TBInstruccionsOnError"
		Me.TBInstruccionsOnError.ReadOnly = True
		Me.TBInstruccionsOnError.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TBInstruccionsOnError.Size = New System.Drawing.Size(352, 72)
		Me.TBInstruccionsOnError.TabIndex = 4
		Me.TBInstruccionsOnError.Text = ""
		'
		'ShowErrorsEdicio
		'
		Me.AcceptButton = Me.BtnCerrar
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.BtnCerrar
		Me.ClientSize = New System.Drawing.Size(352, 422)
		Me.Controls.Add(Me.TBInstruccionsOnError)
		Me.Controls.Add(Me.BtnGuardar)
		Me.Controls.Add(Me.BtnImprimir)
		Me.Controls.Add(Me.BtnCerrar)
		Me.Controls.Add(Me.TBErrorsEdicio)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "ShowErrorsEdicio"
		Me.ShowInTaskbar = False
		Me.Text = "Errors Edició"
		Me.ResumeLayout(False)

	End Sub

End Class
