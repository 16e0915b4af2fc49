Partial Class uCMTRL
    Inherits System.Windows.Forms.UserControl

    'UserControl substitueix l'acció de suprimir per netejar la llista de components.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Requerit pel Disseny de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Disseny de Windows Forms necessita el següent procediment
    'Es pot modificar en el Disseny de Windows Forms.
    'No el modifiqui en l'editor de codi.
    Friend WithEvents UCParam1 As fenviRio.uCParam
    Friend WithEvents UCParam2 As fenviRio.uCParam
    Friend WithEvents UCParam5 As fenviRio.uCParam
    Friend WithEvents UCParamCB As fenviRio.uCParamCB
    Friend WithEvents UCParam3 As fenviRio.uCParam
    Friend WithEvents UCParam4 As fenviRio.uCParam
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblExtSup As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UcStR As fenviRio.ucStR
    Friend WithEvents LblExtInf As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblMin As System.Windows.Forms.Label
    Friend WithEvents LblMax As System.Windows.Forms.Label
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblRepMax As System.Windows.Forms.Label
    Friend WithEvents LblDetMax As System.Windows.Forms.Label
    Friend WithEvents LblDetMin As System.Windows.Forms.Label
    Friend WithEvents LblRepMin As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    '----------------------------------------------------------------------
    ' DISSENYADOR DE WINDOWS FORMS
    ' NO utilitzeu l'editor de codi per modificar-lo.
    '----------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblTitol = New System.Windows.Forms.Label
        Me.UCParam1 = New fenviRio.uCParam
        Me.UCParam2 = New fenviRio.uCParam
        Me.UCParam3 = New fenviRio.uCParam
        Me.UCParam4 = New fenviRio.uCParam
        Me.UcStR = New fenviRio.ucStR
        Me.UCParamCB = New fenviRio.uCParamCB
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LblMin = New System.Windows.Forms.Label
        Me.LblMax = New System.Windows.Forms.Label
        Me.LblDetMin = New System.Windows.Forms.Label
        Me.LblRepMin = New System.Windows.Forms.Label
        Me.LblRepMax = New System.Windows.Forms.Label
        Me.LblDetMax = New System.Windows.Forms.Label
        Me.UCParam5 = New fenviRio.uCParam
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LblExtInf = New System.Windows.Forms.Label
        Me.LblExtSup = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(240, 23)
        Me.LblTitol.TabIndex = 0
        Me.LblTitol.Text = "RELE <i>"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UCParam1
        '
        Me.UCParam1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParam1.Location = New System.Drawing.Point(0, 144)
        Me.UCParam1.Name = "UCParam1"
        Me.UCParam1.Size = New System.Drawing.Size(240, 56)
        Me.UCParam1.TabIndex = 3
        Me.UCParam1.vMax = Nothing
        Me.UCParam1.vMaxDet = 0
        Me.UCParam1.vMaxRep = 0
        Me.UCParam1.vMin = Nothing
        Me.UCParam1.vMinDet = 0
        Me.UCParam1.vMinRep = 0
        '
        'UCParam2
        '
        Me.UCParam2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParam2.Location = New System.Drawing.Point(0, 212)
        Me.UCParam2.Name = "UCParam2"
        Me.UCParam2.Size = New System.Drawing.Size(240, 56)
        Me.UCParam2.TabIndex = 4
        Me.UCParam2.vMax = Nothing
        Me.UCParam2.vMaxDet = 0
        Me.UCParam2.vMaxRep = 0
        Me.UCParam2.vMin = Nothing
        Me.UCParam2.vMinDet = 0
        Me.UCParam2.vMinRep = 0
        '
        'UCParam3
        '
        Me.UCParam3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParam3.Location = New System.Drawing.Point(0, 280)
        Me.UCParam3.Name = "UCParam3"
        Me.UCParam3.Size = New System.Drawing.Size(240, 56)
        Me.UCParam3.TabIndex = 5
        Me.UCParam3.vMax = Nothing
        Me.UCParam3.vMaxDet = 0
        Me.UCParam3.vMaxRep = 0
        Me.UCParam3.vMin = Nothing
        Me.UCParam3.vMinDet = 0
        Me.UCParam3.vMinRep = 0
        '
        'UCParam4
        '
        Me.UCParam4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParam4.Location = New System.Drawing.Point(0, 348)
        Me.UCParam4.Name = "UCParam4"
        Me.UCParam4.Size = New System.Drawing.Size(240, 56)
        Me.UCParam4.TabIndex = 6
        Me.UCParam4.vMax = Nothing
        Me.UCParam4.vMaxDet = 0
        Me.UCParam4.vMaxRep = 0
        Me.UCParam4.vMin = Nothing
        Me.UCParam4.vMinDet = 0
        Me.UCParam4.vMinRep = 0
        '
        'UcStR
        '
        Me.UcStR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStR.Location = New System.Drawing.Point(0, 24)
        Me.UcStR.Name = "UcStR"
        Me.UcStR.Size = New System.Drawing.Size(240, 48)
        Me.UcStR.TabIndex = 1
        '
        'UCParamCB
        '
        Me.UCParamCB.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParamCB.Location = New System.Drawing.Point(0, 72)
        Me.UCParamCB.Name = "UCParamCB"
        Me.UCParamCB.Size = New System.Drawing.Size(240, 32)
        Me.UCParamCB.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel1.Location = New System.Drawing.Point(40, 124)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1, 20)
        Me.Panel1.TabIndex = 8
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel2.Location = New System.Drawing.Point(120, 104)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1, 40)
        Me.Panel2.TabIndex = 9
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel4.Location = New System.Drawing.Point(80, 124)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1, 20)
        Me.Panel4.TabIndex = 11
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel5.Location = New System.Drawing.Point(160, 124)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 20)
        Me.Panel5.TabIndex = 12
        '
        'LblMin
        '
        Me.LblMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblMin.Location = New System.Drawing.Point(0, 104)
        Me.LblMin.Name = "LblMin"
        Me.LblMin.Size = New System.Drawing.Size(119, 20)
        Me.LblMin.TabIndex = 13
        Me.LblMin.Text = "MINIM"
        Me.LblMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMax
        '
        Me.LblMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblMax.Location = New System.Drawing.Point(121, 104)
        Me.LblMax.Name = "LblMax"
        Me.LblMax.Size = New System.Drawing.Size(119, 20)
        Me.LblMax.TabIndex = 14
        Me.LblMax.Text = "MAXIM"
        Me.LblMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDetMin
        '
        Me.LblDetMin.Location = New System.Drawing.Point(41, 124)
        Me.LblDetMin.Name = "LblDetMin"
        Me.LblDetMin.Size = New System.Drawing.Size(38, 20)
        Me.LblDetMin.TabIndex = 15
        Me.LblDetMin.Text = "Det."
        Me.LblDetMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRepMin
        '
        Me.LblRepMin.Location = New System.Drawing.Point(81, 124)
        Me.LblRepMin.Name = "LblRepMin"
        Me.LblRepMin.Size = New System.Drawing.Size(38, 20)
        Me.LblRepMin.TabIndex = 16
        Me.LblRepMin.Text = "Rep."
        Me.LblRepMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRepMax
        '
        Me.LblRepMax.Location = New System.Drawing.Point(121, 124)
        Me.LblRepMax.Name = "LblRepMax"
        Me.LblRepMax.Size = New System.Drawing.Size(38, 20)
        Me.LblRepMax.TabIndex = 17
        Me.LblRepMax.Text = "Rep."
        Me.LblRepMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDetMax
        '
        Me.LblDetMax.Location = New System.Drawing.Point(161, 124)
        Me.LblDetMax.Name = "LblDetMax"
        Me.LblDetMax.Size = New System.Drawing.Size(38, 20)
        Me.LblDetMax.TabIndex = 18
        Me.LblDetMax.Text = "Det."
        Me.LblDetMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UCParam5
        '
        Me.UCParam5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCParam5.Location = New System.Drawing.Point(0, 416)
        Me.UCParam5.Name = "UCParam5"
        Me.UCParam5.Size = New System.Drawing.Size(240, 56)
        Me.UCParam5.TabIndex = 7
        Me.UCParam5.vMax = Nothing
        Me.UCParam5.vMaxDet = 0
        Me.UCParam5.vMaxRep = 0
        Me.UCParam5.vMin = Nothing
        Me.UCParam5.vMinDet = 0
        Me.UCParam5.vMinRep = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(200, 124)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1, 20)
        Me.Panel3.TabIndex = 10
        '
        'LblExtInf
        '
        Me.LblExtInf.Location = New System.Drawing.Point(0, 123)
        Me.LblExtInf.Name = "LblExtInf"
        Me.LblExtInf.Size = New System.Drawing.Size(38, 20)
        Me.LblExtInf.TabIndex = 20
        Me.LblExtInf.Text = "Min."
        Me.LblExtInf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblExtSup
        '
        Me.LblExtSup.Location = New System.Drawing.Point(201, 123)
        Me.LblExtSup.Name = "LblExtSup"
        Me.LblExtSup.Size = New System.Drawing.Size(38, 20)
        Me.LblExtSup.TabIndex = 21
        Me.LblExtSup.Text = "Max."
        Me.LblExtSup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uCMTRL
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSup, Me.LblExtInf, Me.UCParam5, Me.LblDetMax, Me.LblRepMax, Me.LblRepMin, Me.LblDetMin, Me.LblMax, Me.LblMin, Me.Panel5, Me.Panel4, Me.Panel3, Me.Panel2, Me.Panel1, Me.UCParamCB, Me.UcStR, Me.UCParam4, Me.UCParam3, Me.UCParam2, Me.UCParam1, Me.LblTitol})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uCMTRL"
        Me.Size = New System.Drawing.Size(240, 472)
        Me.ResumeLayout(False)

    End Sub

End Class
