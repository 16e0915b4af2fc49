<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpcions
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
    Friend WithEvents TabControl As System.Windows.Forms.TabControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabPageIdioma As System.Windows.Forms.TabPage
    Friend WithEvents TabPagePorts As System.Windows.Forms.TabPage
    Friend WithEvents PB_POpc_Idioma As System.Windows.Forms.PictureBox
    Friend WithEvents imatges As System.Windows.Forms.ImageList
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LblPortComm As System.Windows.Forms.Label
    Friend WithEvents RBEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents RBEspanol As System.Windows.Forms.RadioButton
    Friend WithEvents PB_POpc_CComm As System.Windows.Forms.PictureBox
    Friend WithEvents RBCatala As System.Windows.Forms.RadioButton
    Friend WithEvents RBMFProgramacio As System.Windows.Forms.RadioButton
    Friend WithEvents PB_POpc_online As System.Windows.Forms.PictureBox
    Friend WithEvents RBMFRS485 As System.Windows.Forms.RadioButton
    Friend WithEvents txtBNDispositius As System.Windows.Forms.TextBox
    Friend WithEvents LblNDispositius As System.Windows.Forms.Label
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents PB_POpc_Offline As System.Windows.Forms.PictureBox
    Friend WithEvents CBOnline As System.Windows.Forms.CheckBox
    Friend WithEvents CBOffline As System.Windows.Forms.CheckBox
    Friend WithEvents cbComm As System.Windows.Forms.ComboBox
    Friend WithEvents PanelMF As System.Windows.Forms.Panel
    Friend WithEvents TabPageModeFuncionament As System.Windows.Forms.TabPage

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPageModeFuncionament = New System.Windows.Forms.TabPage()
        Me.PanelMF = New System.Windows.Forms.Panel()
        Me.PB_POpc_online = New System.Windows.Forms.PictureBox()
        Me.CBOnline = New System.Windows.Forms.CheckBox()
        Me.RBMFProgramacio = New System.Windows.Forms.RadioButton()
        Me.RBMFRS485 = New System.Windows.Forms.RadioButton()
        Me.txtBNDispositius = New System.Windows.Forms.TextBox()
        Me.LblNDispositius = New System.Windows.Forms.Label()
        Me.PB_POpc_Offline = New System.Windows.Forms.PictureBox()
        Me.CBOffline = New System.Windows.Forms.CheckBox()
        Me.TabPagePorts = New System.Windows.Forms.TabPage()
        Me.PB_POpc_CComm = New System.Windows.Forms.PictureBox()
        Me.LblPortComm = New System.Windows.Forms.Label()
        Me.cbComm = New System.Windows.Forms.ComboBox()
        Me.TabPageIdioma = New System.Windows.Forms.TabPage()
        Me.PB_POpc_Idioma = New System.Windows.Forms.PictureBox()
        Me.RBCatala = New System.Windows.Forms.RadioButton()
        Me.RBEspanol = New System.Windows.Forms.RadioButton()
        Me.RBEnglish = New System.Windows.Forms.RadioButton()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.imatges = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl.SuspendLayout()
        Me.TabPageModeFuncionament.SuspendLayout()
        Me.PanelMF.SuspendLayout()
        CType(Me.PB_POpc_online, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_POpc_Offline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePorts.SuspendLayout()
        CType(Me.PB_POpc_CComm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageIdioma.SuspendLayout()
        CType(Me.PB_POpc_Idioma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPageModeFuncionament)
        Me.TabControl.Controls.Add(Me.TabPagePorts)
        Me.TabControl.Controls.Add(Me.TabPageIdioma)
        Me.TabControl.Location = New System.Drawing.Point(8, 8)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(344, 216)
        Me.TabControl.TabIndex = 0
        '
        'TabPageModeFuncionament
        '
        Me.TabPageModeFuncionament.Controls.Add(Me.PanelMF)
        Me.TabPageModeFuncionament.Location = New System.Drawing.Point(4, 22)
        Me.TabPageModeFuncionament.Name = "TabPageModeFuncionament"
        Me.TabPageModeFuncionament.Size = New System.Drawing.Size(336, 190)
        Me.TabPageModeFuncionament.TabIndex = 0
        Me.TabPageModeFuncionament.Text = "Modo funcionamento"
        '
        'PanelMF
        '
        Me.PanelMF.Controls.Add(Me.CBOffline)
        Me.PanelMF.Controls.Add(Me.PB_POpc_Offline)
        Me.PanelMF.Controls.Add(Me.LblNDispositius)
        Me.PanelMF.Controls.Add(Me.txtBNDispositius)
        Me.PanelMF.Controls.Add(Me.RBMFRS485)
        Me.PanelMF.Controls.Add(Me.RBMFProgramacio)
        Me.PanelMF.Controls.Add(Me.CBOnline)
        Me.PanelMF.Controls.Add(Me.PB_POpc_online)
        Me.PanelMF.Location = New System.Drawing.Point(8, 8)
        Me.PanelMF.Name = "PanelMF"
        Me.PanelMF.Size = New System.Drawing.Size(320, 176)
        Me.PanelMF.TabIndex = 0
        '
        'PB_POpc_online
        '
        Me.PB_POpc_online.Location = New System.Drawing.Point(8, 8)
        Me.PB_POpc_online.Name = "PB_POpc_online"
        Me.PB_POpc_online.Size = New System.Drawing.Size(32, 32)
        Me.PB_POpc_online.TabIndex = 0
        Me.PB_POpc_online.TabStop = False
        '
        'CBOnline
        '
        Me.CBOnline.Location = New System.Drawing.Point(48, 14)
        Me.CBOnline.Name = "CBOnline"
        Me.CBOnline.Size = New System.Drawing.Size(200, 20)
        Me.CBOnline.TabIndex = 1
        Me.CBOnline.Text = "On line"
        '
        'RBMFProgramacio
        '
        Me.RBMFProgramacio.Location = New System.Drawing.Point(72, 48)
        Me.RBMFProgramacio.Name = "RBMFProgramacio"
        Me.RBMFProgramacio.Size = New System.Drawing.Size(200, 20)
        Me.RBMFProgramacio.TabIndex = 2
        Me.RBMFProgramacio.Text = "Programación"
        '
        'RBMFRS485
        '
        Me.RBMFRS485.Location = New System.Drawing.Point(72, 80)
        Me.RBMFRS485.Name = "RBMFRS485"
        Me.RBMFRS485.Size = New System.Drawing.Size(80, 20)
        Me.RBMFRS485.TabIndex = 3
        Me.RBMFRS485.Text = "RS-485"
        '
        'txtBNDispositius
        '
        Me.txtBNDispositius.Location = New System.Drawing.Point(160, 78)
        Me.txtBNDispositius.Name = "txtBNDispositius"
        Me.txtBNDispositius.Size = New System.Drawing.Size(40, 21)
        Me.txtBNDispositius.TabIndex = 4
        Me.txtBNDispositius.Text = ""
        Me.txtBNDispositius.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblNDispositius
        '
        Me.LblNDispositius.Location = New System.Drawing.Point(208, 81)
        Me.LblNDispositius.Name = "LblNDispositius"
        Me.LblNDispositius.Size = New System.Drawing.Size(104, 20)
        Me.LblNDispositius.TabIndex = 5
        Me.LblNDispositius.Text = "aparatos"
        '
        'PB_POpc_Offline
        '
        Me.PB_POpc_Offline.Location = New System.Drawing.Point(8, 128)
        Me.PB_POpc_Offline.Name = "PB_POpc_Offline"
        Me.PB_POpc_Offline.Size = New System.Drawing.Size(32, 32)
        Me.PB_POpc_Offline.TabIndex = 6
        Me.PB_POpc_Offline.TabStop = False
        '
        'CBOffline
        '
        Me.CBOffline.Location = New System.Drawing.Point(48, 134)
        Me.CBOffline.Name = "CBOffline"
        Me.CBOffline.Size = New System.Drawing.Size(200, 20)
        Me.CBOffline.TabIndex = 7
        Me.CBOffline.Text = "Off line"
        '
        'TabPagePorts
        '
        Me.TabPagePorts.Controls.Add(Me.cbComm)
        Me.TabPagePorts.Controls.Add(Me.LblPortComm)
        Me.TabPagePorts.Controls.Add(Me.PB_POpc_CComm)
        Me.TabPagePorts.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePorts.Name = "TabPagePorts"
        Me.TabPagePorts.Size = New System.Drawing.Size(336, 190)
        Me.TabPagePorts.TabIndex = 1
        Me.TabPagePorts.Text = "Puertos comunicación"
        '
        'PB_POpc_CComm
        '
        Me.PB_POpc_CComm.Location = New System.Drawing.Point(16, 16)
        Me.PB_POpc_CComm.Name = "PB_POpc_CComm"
        Me.PB_POpc_CComm.Size = New System.Drawing.Size(48, 48)
        Me.PB_POpc_CComm.TabIndex = 0
        Me.PB_POpc_CComm.TabStop = False
        '
        'LblPortComm
        '
        Me.LblPortComm.Location = New System.Drawing.Point(80, 32)
        Me.LblPortComm.Name = "LblPortComm"
        Me.LblPortComm.Size = New System.Drawing.Size(104, 20)
        Me.LblPortComm.TabIndex = 1
        Me.LblPortComm.Text = "Nº Puerto"
        '
        'cbComm
        '
        Me.cbComm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComm.Location = New System.Drawing.Point(192, 28)
        Me.cbComm.Name = "cbComm"
        Me.cbComm.Size = New System.Drawing.Size(64, 21)
        Me.cbComm.TabIndex = 2
        '
        'TabPageIdioma
        '
        Me.TabPageIdioma.Controls.Add(Me.RBEnglish)
        Me.TabPageIdioma.Controls.Add(Me.RBEspanol)
        Me.TabPageIdioma.Controls.Add(Me.RBCatala)
        Me.TabPageIdioma.Controls.Add(Me.PB_POpc_Idioma)
        Me.TabPageIdioma.Location = New System.Drawing.Point(4, 22)
        Me.TabPageIdioma.Name = "TabPageIdioma"
        Me.TabPageIdioma.Size = New System.Drawing.Size(336, 190)
        Me.TabPageIdioma.TabIndex = 2
        Me.TabPageIdioma.Text = "Idioma"
        '
        'PB_POpc_Idioma
        '
        Me.PB_POpc_Idioma.Location = New System.Drawing.Point(16, 16)
        Me.PB_POpc_Idioma.Name = "PB_POpc_Idioma"
        Me.PB_POpc_Idioma.Size = New System.Drawing.Size(48, 48)
        Me.PB_POpc_Idioma.TabIndex = 0
        Me.PB_POpc_Idioma.TabStop = False
        '
        'RBCatala
        '
        Me.RBCatala.Location = New System.Drawing.Point(96, 24)
        Me.RBCatala.Name = "RBCatala"
        Me.RBCatala.Size = New System.Drawing.Size(160, 20)
        Me.RBCatala.TabIndex = 1
        Me.RBCatala.Text = "Català"
        '
        'RBEspanol
        '
        Me.RBEspanol.Location = New System.Drawing.Point(96, 56)
        Me.RBEspanol.Name = "RBEspanol"
        Me.RBEspanol.Size = New System.Drawing.Size(160, 20)
        Me.RBEspanol.TabIndex = 2
        Me.RBEspanol.Text = "Español"
        '
        'RBEnglish
        '
        Me.RBEnglish.Location = New System.Drawing.Point(96, 88)
        Me.RBEnglish.Name = "RBEnglish"
        Me.RBEnglish.Size = New System.Drawing.Size(160, 20)
        Me.RBEnglish.TabIndex = 3
        Me.RBEnglish.Text = "English"
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(176, 236)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 28)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "De acuerdo"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(264, 236)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 28)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancelar"
        '
        'imatges
        '
        Me.imatges.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imatges.ImageSize = New System.Drawing.Size(16, 16)
        Me.imatges.TransparentColor = System.Drawing.Color.Transparent
        '
        'FormOpcions
        '
        Me.ClientSize = New System.Drawing.Size(360, 276)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.TabControl)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOpcions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opciones"
        Me.TabControl.ResumeLayout(False)
        Me.TabPageModeFuncionament.ResumeLayout(False)
        Me.PanelMF.ResumeLayout(False)
        Me.PanelMF.PerformLayout()
        CType(Me.PB_POpc_online, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_POpc_Offline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePorts.ResumeLayout(False)
        CType(Me.PB_POpc_CComm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageIdioma.ResumeLayout(False)
        CType(Me.PB_POpc_Idioma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
