<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class uCTRL
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblExtInfR As System.Windows.Forms.Label
    Friend WithEvents TBTDet As System.Windows.Forms.TextBox
    Friend WithEvents LblExtSupR As System.Windows.Forms.Label
    Friend WithEvents TBTRep As System.Windows.Forms.TextBox
    Friend WithEvents LblExtInfD As System.Windows.Forms.Label
    Friend WithEvents LblExtInfA As System.Windows.Forms.Label
    Friend WithEvents TBTA As System.Windows.Forms.TextBox
    Friend WithEvents LblExtSupD As System.Windows.Forms.Label
    Friend WithEvents LblExtSupA As System.Windows.Forms.Label
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblAAct As System.Windows.Forms.Label
    Friend WithEvents CMBGDet As System.Windows.Forms.ComboBox
    Friend WithEvents CMBGRep As System.Windows.Forms.ComboBox
    Friend WithEvents LblGA As System.Windows.Forms.Label
    Friend WithEvents PArranc As System.Windows.Forms.Panel
    Friend WithEvents PDet As System.Windows.Forms.Panel
    Friend WithEvents PRep As System.Windows.Forms.Panel
    Friend WithEvents LblTA As System.Windows.Forms.Label
    Friend WithEvents CMBMDet As System.Windows.Forms.ComboBox
    Friend WithEvents CMBMRep As System.Windows.Forms.ComboBox
    Friend WithEvents LblArranc As System.Windows.Forms.Label
    Friend WithEvents CBAAct As System.Windows.Forms.CheckBox
    Friend WithEvents CMBGA As System.Windows.Forms.ComboBox
    Friend WithEvents LblTRep As System.Windows.Forms.Label
    Friend WithEvents LblDet As System.Windows.Forms.Label
    Friend WithEvents LblRep As System.Windows.Forms.Label
    Friend WithEvents LblGRep As System.Windows.Forms.Label
    Friend WithEvents LblMDet As System.Windows.Forms.Label
    Friend WithEvents LblGDet As System.Windows.Forms.Label
    Friend WithEvents LblTDet As System.Windows.Forms.Label
    Friend WithEvents LblMRep As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TBTDet = New System.Windows.Forms.TextBox
        Me.CMBGRep = New CaixaRang
        Me.CMBMRep = New System.Windows.Forms.ComboBox
        Me.CMBGDet = New CaixaRang
        Me.CMBMDet = New System.Windows.Forms.ComboBox
        Me.LblTitol = New System.Windows.Forms.Label
        Me.LblDet = New System.Windows.Forms.Label
        Me.LblRep = New System.Windows.Forms.Label
        Me.LblMDet = New System.Windows.Forms.Label
        Me.LblGDet = New System.Windows.Forms.Label
        Me.LblTDet = New System.Windows.Forms.Label
        Me.LblMRep = New System.Windows.Forms.Label
        Me.LblGRep = New System.Windows.Forms.Label
        Me.LblTRep = New System.Windows.Forms.Label
        Me.PDet = New System.Windows.Forms.Panel
        Me.LblExtSupD = New System.Windows.Forms.Label
        Me.LblExtInfD = New System.Windows.Forms.Label
        Me.PRep = New System.Windows.Forms.Panel
        Me.LblExtSupR = New System.Windows.Forms.Label
        Me.LblExtInfR = New System.Windows.Forms.Label
        Me.TBTRep = New System.Windows.Forms.TextBox
        Me.PArranc = New System.Windows.Forms.Panel
        Me.LblExtSupA = New System.Windows.Forms.Label
        Me.LblExtInfA = New System.Windows.Forms.Label
        Me.TBTA = New System.Windows.Forms.TextBox
        Me.CBAAct = New System.Windows.Forms.CheckBox
        Me.LblArranc = New System.Windows.Forms.Label
        Me.LblTA = New System.Windows.Forms.Label
        Me.LblAAct = New System.Windows.Forms.Label
        Me.LblGA = New System.Windows.Forms.Label
        Me.CMBGA = New CaixaRang
        Me.PDet.SuspendLayout()
        Me.PRep.SuspendLayout()
        Me.PArranc.SuspendLayout()
        Me.SuspendLayout()
        '
        'TBTDet
        '
        Me.TBTDet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTDet.Location = New System.Drawing.Point(104, 80)
        Me.TBTDet.Name = "TBTDet"
        Me.TBTDet.Size = New System.Drawing.Size(48, 21)
        Me.TBTDet.TabIndex = 121
        Me.TBTDet.Text = ""
        Me.TBTDet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CMBGRep
        '
        Me.CMBGRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBGRep.Location = New System.Drawing.Point(64, 56)
        Me.CMBGRep.Name = "CMBGRep"
        Me.CMBGRep.Size = New System.Drawing.Size(128, 21)
        Me.CMBGRep.TabIndex = 123
        '
        'CMBMRep
        '
        Me.CMBMRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBMRep.Location = New System.Drawing.Point(64, 32)
        Me.CMBMRep.Name = "CMBMRep"
        Me.CMBMRep.Size = New System.Drawing.Size(128, 21)
        Me.CMBMRep.TabIndex = 122
        '
        'CMBGDet
        '
        Me.CMBGDet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBGDet.Location = New System.Drawing.Point(64, 56)
        Me.CMBGDet.Name = "CMBGDet"
        Me.CMBGDet.Size = New System.Drawing.Size(128, 21)
        Me.CMBGDet.TabIndex = 120
        '
        'CMBMDet
        '
        Me.CMBMDet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBMDet.Location = New System.Drawing.Point(64, 32)
        Me.CMBMDet.Name = "CMBMDet"
        Me.CMBMDet.Size = New System.Drawing.Size(128, 21)
        Me.CMBMDet.TabIndex = 119
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(240, 23)
        Me.LblTitol.TabIndex = 125
        Me.LblTitol.Text = "RELE <i>"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDet
        '
        Me.LblDet.BackColor = System.Drawing.SystemColors.ControlDark
        Me.LblDet.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblDet.Name = "LblDet"
        Me.LblDet.Size = New System.Drawing.Size(200, 23)
        Me.LblDet.TabIndex = 126
        Me.LblDet.Text = "DETECCIÓ"
        Me.LblDet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRep
        '
        Me.LblRep.BackColor = System.Drawing.SystemColors.ControlDark
        Me.LblRep.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblRep.Name = "LblRep"
        Me.LblRep.Size = New System.Drawing.Size(200, 23)
        Me.LblRep.TabIndex = 127
        Me.LblRep.Text = "REPOSICIÓ"
        Me.LblRep.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblMDet
        '
        Me.LblMDet.Location = New System.Drawing.Point(8, 32)
        Me.LblMDet.Name = "LblMDet"
        Me.LblMDet.Size = New System.Drawing.Size(48, 23)
        Me.LblMDet.TabIndex = 128
        Me.LblMDet.Text = "Mode"
        Me.LblMDet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblGDet
        '
        Me.LblGDet.Location = New System.Drawing.Point(8, 56)
        Me.LblGDet.Name = "LblGDet"
        Me.LblGDet.Size = New System.Drawing.Size(48, 23)
        Me.LblGDet.TabIndex = 129
        Me.LblGDet.Text = "Gama"
        Me.LblGDet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTDet
        '
        Me.LblTDet.Location = New System.Drawing.Point(8, 80)
        Me.LblTDet.Name = "LblTDet"
        Me.LblTDet.Size = New System.Drawing.Size(48, 23)
        Me.LblTDet.TabIndex = 130
        Me.LblTDet.Text = "Temps"
        Me.LblTDet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMRep
        '
        Me.LblMRep.Location = New System.Drawing.Point(8, 32)
        Me.LblMRep.Name = "LblMRep"
        Me.LblMRep.Size = New System.Drawing.Size(48, 23)
        Me.LblMRep.TabIndex = 131
        Me.LblMRep.Text = "Mode"
        Me.LblMRep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblGRep
        '
        Me.LblGRep.Location = New System.Drawing.Point(8, 56)
        Me.LblGRep.Name = "LblGRep"
        Me.LblGRep.Size = New System.Drawing.Size(48, 23)
        Me.LblGRep.TabIndex = 132
        Me.LblGRep.Text = "Gama"
        Me.LblGRep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTRep
        '
        Me.LblTRep.Location = New System.Drawing.Point(8, 80)
        Me.LblTRep.Name = "LblTRep"
        Me.LblTRep.Size = New System.Drawing.Size(48, 23)
        Me.LblTRep.TabIndex = 133
        Me.LblTRep.Text = "Temps"
        Me.LblTRep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PDet
        '
        Me.PDet.BackColor = System.Drawing.SystemColors.Control
        Me.PDet.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSupD, Me.LblExtInfD, Me.LblDet, Me.TBTDet, Me.CMBMDet, Me.LblMDet, Me.LblGDet, Me.CMBGDet, Me.LblTDet})
        Me.PDet.Location = New System.Drawing.Point(16, 32)
        Me.PDet.Name = "PDet"
        Me.PDet.Size = New System.Drawing.Size(200, 112)
        Me.PDet.TabIndex = 134
        '
        'LblExtSupD
        '
        Me.LblExtSupD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtSupD.Location = New System.Drawing.Point(152, 80)
        Me.LblExtSupD.Name = "LblExtSupD"
        Me.LblExtSupD.Size = New System.Drawing.Size(40, 21)
        Me.LblExtSupD.TabIndex = 132
        Me.LblExtSupD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblExtInfD
        '
        Me.LblExtInfD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtInfD.Location = New System.Drawing.Point(64, 80)
        Me.LblExtInfD.Name = "LblExtInfD"
        Me.LblExtInfD.Size = New System.Drawing.Size(40, 21)
        Me.LblExtInfD.TabIndex = 131
        Me.LblExtInfD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PRep
        '
        Me.PRep.BackColor = System.Drawing.SystemColors.Control
        Me.PRep.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSupR, Me.LblExtInfR, Me.TBTRep, Me.LblRep, Me.LblTRep, Me.LblMRep, Me.LblGRep, Me.CMBMRep, Me.CMBGRep})
        Me.PRep.Location = New System.Drawing.Point(16, 152)
        Me.PRep.Name = "PRep"
        Me.PRep.Size = New System.Drawing.Size(200, 112)
        Me.PRep.TabIndex = 135
        '
        'LblExtSupR
        '
        Me.LblExtSupR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtSupR.Location = New System.Drawing.Point(152, 80)
        Me.LblExtSupR.Name = "LblExtSupR"
        Me.LblExtSupR.Size = New System.Drawing.Size(40, 21)
        Me.LblExtSupR.TabIndex = 136
        Me.LblExtSupR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblExtInfR
        '
        Me.LblExtInfR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtInfR.Location = New System.Drawing.Point(64, 80)
        Me.LblExtInfR.Name = "LblExtInfR"
        Me.LblExtInfR.Size = New System.Drawing.Size(40, 21)
        Me.LblExtInfR.TabIndex = 135
        Me.LblExtInfR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBTRep
        '
        Me.TBTRep.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTRep.Location = New System.Drawing.Point(104, 80)
        Me.TBTRep.Name = "TBTRep"
        Me.TBTRep.Size = New System.Drawing.Size(48, 21)
        Me.TBTRep.TabIndex = 124
        Me.TBTRep.Text = ""
        Me.TBTRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PArranc
        '
        Me.PArranc.BackColor = System.Drawing.SystemColors.Control
        Me.PArranc.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSupA, Me.LblExtInfA, Me.TBTA, Me.CBAAct, Me.LblArranc, Me.LblTA, Me.LblAAct, Me.LblGA, Me.CMBGA})
        Me.PArranc.Location = New System.Drawing.Point(16, 272)
        Me.PArranc.Name = "PArranc"
        Me.PArranc.Size = New System.Drawing.Size(200, 112)
        Me.PArranc.TabIndex = 136
        '
        'LblExtSupA
        '
        Me.LblExtSupA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtSupA.Location = New System.Drawing.Point(152, 80)
        Me.LblExtSupA.Name = "LblExtSupA"
        Me.LblExtSupA.Size = New System.Drawing.Size(40, 21)
        Me.LblExtSupA.TabIndex = 137
        Me.LblExtSupA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblExtInfA
        '
        Me.LblExtInfA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtInfA.Location = New System.Drawing.Point(64, 80)
        Me.LblExtInfA.Name = "LblExtInfA"
        Me.LblExtInfA.Size = New System.Drawing.Size(40, 21)
        Me.LblExtInfA.TabIndex = 136
        Me.LblExtInfA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBTA
        '
        Me.TBTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTA.Location = New System.Drawing.Point(104, 80)
        Me.TBTA.Name = "TBTA"
        Me.TBTA.Size = New System.Drawing.Size(48, 21)
        Me.TBTA.TabIndex = 127
        Me.TBTA.Text = ""
        Me.TBTA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBAAct
        '
        Me.CBAAct.Location = New System.Drawing.Point(112, 32)
        Me.CBAAct.Name = "CBAAct"
        Me.CBAAct.Size = New System.Drawing.Size(16, 24)
        Me.CBAAct.TabIndex = 125
        '
        'LblArranc
        '
        Me.LblArranc.BackColor = System.Drawing.SystemColors.ControlDark
        Me.LblArranc.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblArranc.Name = "LblArranc"
        Me.LblArranc.Size = New System.Drawing.Size(200, 23)
        Me.LblArranc.TabIndex = 127
        Me.LblArranc.Text = "ARRANC"
        Me.LblArranc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblTA
        '
        Me.LblTA.Location = New System.Drawing.Point(8, 80)
        Me.LblTA.Name = "LblTA"
        Me.LblTA.Size = New System.Drawing.Size(48, 23)
        Me.LblTA.TabIndex = 133
        Me.LblTA.Text = "Temps"
        Me.LblTA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblAAct
        '
        Me.LblAAct.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LblAAct.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAAct.Location = New System.Drawing.Point(56, 32)
        Me.LblAAct.Name = "LblAAct"
        Me.LblAAct.Size = New System.Drawing.Size(48, 23)
        Me.LblAAct.TabIndex = 131
        Me.LblAAct.Text = "Activo"
        Me.LblAAct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblGA
        '
        Me.LblGA.Location = New System.Drawing.Point(8, 56)
        Me.LblGA.Name = "LblGA"
        Me.LblGA.Size = New System.Drawing.Size(48, 23)
        Me.LblGA.TabIndex = 132
        Me.LblGA.Text = "Gama"
        Me.LblGA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMBGA
        '
        Me.CMBGA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBGA.Location = New System.Drawing.Point(64, 56)
        Me.CMBGA.Name = "CMBGA"
        Me.CMBGA.Size = New System.Drawing.Size(128, 21)
        Me.CMBGA.TabIndex = 126
        '
        'uCTRL
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PArranc, Me.PRep, Me.PDet, Me.LblTitol})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uCTRL"
        Me.Size = New System.Drawing.Size(240, 392)
        Me.PDet.ResumeLayout(False)
        Me.PRep.ResumeLayout(False)
        Me.PArranc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
