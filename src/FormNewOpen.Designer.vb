<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNewOpen
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblPrg12 As System.Windows.Forms.Label
    Friend WithEvents LblPrg0 As System.Windows.Forms.Label
    Friend WithEvents BtnPdf As System.Windows.Forms.Button
    Friend WithEvents PnlProg0 As System.Windows.Forms.Panel
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents PnlProg12 As System.Windows.Forms.Panel
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents CBGama As System.Windows.Forms.ComboBox
    Friend WithEvents LblGama As System.Windows.Forms.Label
    Friend WithEvents BtnN420 As System.Windows.Forms.Button
    Friend WithEvents BtnN232 As System.Windows.Forms.Button
    Friend WithEvents BtnNStd As System.Windows.Forms.Button
    Friend WithEvents BtnN485 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg0 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg1 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg2 As System.Windows.Forms.Button
    Friend WithEvents BtnCarregar As System.Windows.Forms.Button
    Friend WithEvents imatges As System.Windows.Forms.ImageList
    Friend WithEvents BtnNou As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtnNou = New System.Windows.Forms.Button()
        Me.BtnCarregar = New System.Windows.Forms.Button()
        Me.BtnNStd = New System.Windows.Forms.Button()
        Me.BtnN232 = New System.Windows.Forms.Button()
        Me.BtnN485 = New System.Windows.Forms.Button()
        Me.BtnN420 = New System.Windows.Forms.Button()
        Me.LblGama = New System.Windows.Forms.Label()
        Me.CBGama = New System.Windows.Forms.ComboBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.PnlProg0 = New System.Windows.Forms.Panel()
        Me.BtnPrg0 = New System.Windows.Forms.Button()
        Me.LblPrg0 = New System.Windows.Forms.Label()
        Me.PnlProg12 = New System.Windows.Forms.Panel()
        Me.BtnPrg1 = New System.Windows.Forms.Button()
        Me.BtnPrg2 = New System.Windows.Forms.Button()
        Me.LblPrg12 = New System.Windows.Forms.Label()
        Me.BtnPdf = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.imatges = New System.Windows.Forms.ImageList(Me.components)
        Me.PnlProg0.SuspendLayout()
        Me.PnlProg12.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnNou
        '
        Me.BtnNou.Location = New System.Drawing.Point(56, 32)
        Me.BtnNou.Name = "BtnNou"
        Me.BtnNou.Size = New System.Drawing.Size(80, 40)
        Me.BtnNou.TabIndex = 0
        Me.BtnNou.Text = "Nuevo"
        '
        'BtnCarregar
        '
        Me.BtnCarregar.Location = New System.Drawing.Point(56, 88)
        Me.BtnCarregar.Name = "BtnCarregar"
        Me.BtnCarregar.Size = New System.Drawing.Size(80, 40)
        Me.BtnCarregar.TabIndex = 1
        Me.BtnCarregar.Text = "Abrir"
        '
        'BtnNStd
        '
        Me.BtnNStd.Location = New System.Drawing.Point(56, 24)
        Me.BtnNStd.Name = "BtnNStd"
        Me.BtnNStd.Size = New System.Drawing.Size(80, 40)
        Me.BtnNStd.TabIndex = 2
        Me.BtnNStd.Text = "Estándar"
        Me.BtnNStd.Visible = False
        '
        'BtnN232
        '
        Me.BtnN232.Location = New System.Drawing.Point(56, 80)
        Me.BtnN232.Name = "BtnN232"
        Me.BtnN232.Size = New System.Drawing.Size(80, 40)
        Me.BtnN232.TabIndex = 3
        Me.BtnN232.Text = "RS-232"
        Me.BtnN232.Visible = False
        '
        'BtnN485
        '
        Me.BtnN485.Location = New System.Drawing.Point(56, 136)
        Me.BtnN485.Name = "BtnN485"
        Me.BtnN485.Size = New System.Drawing.Size(80, 40)
        Me.BtnN485.TabIndex = 4
        Me.BtnN485.Text = "RS-485"
        Me.BtnN485.Visible = False
        '
        'BtnN420
        '
        Me.BtnN420.Location = New System.Drawing.Point(56, 192)
        Me.BtnN420.Name = "BtnN420"
        Me.BtnN420.Size = New System.Drawing.Size(80, 40)
        Me.BtnN420.TabIndex = 5
        Me.BtnN420.Text = "Lazo 4-20"
        Me.BtnN420.Visible = False
        '
        'LblGama
        '
        Me.LblGama.Location = New System.Drawing.Point(16, 40)
        Me.LblGama.Name = "LblGama"
        Me.LblGama.Size = New System.Drawing.Size(152, 20)
        Me.LblGama.TabIndex = 6
        Me.LblGama.Text = "Gama:"
        Me.LblGama.Visible = False
        '
        'CBGama
        '
        Me.CBGama.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBGama.Location = New System.Drawing.Point(16, 64)
        Me.CBGama.Name = "CBGama"
        Me.CBGama.Size = New System.Drawing.Size(152, 21)
        Me.CBGama.TabIndex = 7
        Me.CBGama.Visible = False
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(16, 160)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(72, 40)
        Me.BtnOK.TabIndex = 8
        Me.BtnOK.Text = "De acuerdo"
        Me.BtnOK.Visible = False
        '
        'PnlProg0
        '
        Me.PnlProg0.Controls.Add(Me.LblPrg0)
        Me.PnlProg0.Controls.Add(Me.BtnPrg0)
        Me.PnlProg0.Location = New System.Drawing.Point(56, 16)
        Me.PnlProg0.Name = "PnlProg0"
        Me.PnlProg0.Size = New System.Drawing.Size(296, 64)
        Me.PnlProg0.TabIndex = 9
        Me.PnlProg0.Visible = False
        '
        'BtnPrg0
        '
        Me.BtnPrg0.Location = New System.Drawing.Point(0, 8)
        Me.BtnPrg0.Name = "BtnPrg0"
        Me.BtnPrg0.Size = New System.Drawing.Size(88, 40)
        Me.BtnPrg0.TabIndex = 0
        Me.BtnPrg0.Text = "Programa 0"
        '
        'LblPrg0
        '
        Me.LblPrg0.Location = New System.Drawing.Point(96, 0)
        Me.LblPrg0.Name = "LblPrg0"
        Me.LblPrg0.Size = New System.Drawing.Size(200, 64)
        Me.LblPrg0.TabIndex = 1
        Me.LblPrg0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlProg12
        '
        Me.PnlProg12.Controls.Add(Me.BtnPdf)
        Me.PnlProg12.Controls.Add(Me.LblPrg12)
        Me.PnlProg12.Controls.Add(Me.BtnPrg2)
        Me.PnlProg12.Controls.Add(Me.BtnPrg1)
        Me.PnlProg12.Location = New System.Drawing.Point(56, 96)
        Me.PnlProg12.Name = "PnlProg12"
        Me.PnlProg12.Size = New System.Drawing.Size(296, 128)
        Me.PnlProg12.TabIndex = 10
        Me.PnlProg12.Visible = False
        '
        'BtnPrg1
        '
        Me.BtnPrg1.Location = New System.Drawing.Point(0, 8)
        Me.BtnPrg1.Name = "BtnPrg1"
        Me.BtnPrg1.Size = New System.Drawing.Size(88, 40)
        Me.BtnPrg1.TabIndex = 0
        Me.BtnPrg1.Text = "Programa 1"
        '
        'BtnPrg2
        '
        Me.BtnPrg2.Location = New System.Drawing.Point(0, 64)
        Me.BtnPrg2.Name = "BtnPrg2"
        Me.BtnPrg2.Size = New System.Drawing.Size(88, 40)
        Me.BtnPrg2.TabIndex = 1
        Me.BtnPrg2.Text = "Programa 2"
        '
        'LblPrg12
        '
        Me.LblPrg12.Location = New System.Drawing.Point(96, 0)
        Me.LblPrg12.Name = "LblPrg12"
        Me.LblPrg12.Size = New System.Drawing.Size(200, 64)
        Me.LblPrg12.TabIndex = 2
        Me.LblPrg12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnPdf
        '
        Me.BtnPdf.Location = New System.Drawing.Point(96, 72)
        Me.BtnPdf.Name = "BtnPdf"
        Me.BtnPdf.Size = New System.Drawing.Size(200, 32)
        Me.BtnPdf.TabIndex = 3
        Me.BtnPdf.Text = "Manual de usuario"
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Location = New System.Drawing.Point(56, 160)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(80, 40)
        Me.BtnCancelar.TabIndex = 11
        Me.BtnCancelar.Text = "Cancelar"
        '
        'imatges
        '
        Me.imatges.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imatges.ImageSize = New System.Drawing.Size(16, 16)
        Me.imatges.TransparentColor = System.Drawing.Color.Transparent
        '
        'FormNewOpen
        '
        Me.ClientSize = New System.Drawing.Size(184, 246)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.PnlProg12)
        Me.Controls.Add(Me.PnlProg0)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.CBGama)
        Me.Controls.Add(Me.LblGama)
        Me.Controls.Add(Me.BtnN420)
        Me.Controls.Add(Me.BtnN485)
        Me.Controls.Add(Me.BtnN232)
        Me.Controls.Add(Me.BtnNStd)
        Me.Controls.Add(Me.BtnCarregar)
        Me.Controls.Add(Me.BtnNou)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNewOpen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.PnlProg0.ResumeLayout(False)
        Me.PnlProg12.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
