Partial Class SAB
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SAB))
        Me.mnuSAB = New System.Windows.Forms.MainMenu
        Me.mnuFitxer = New System.Windows.Forms.MenuItem
        Me.MnuRecuperar = New System.Windows.Forms.MenuItem
        Me.MnuGuardar = New System.Windows.Forms.MenuItem
        Me.MnuGuardarCom = New System.Windows.Forms.MenuItem
        Me.MnuTancar = New System.Windows.Forms.MenuItem
        Me.MnuSeparador2 = New System.Windows.Forms.MenuItem
        Me.MnuEdit = New System.Windows.Forms.MenuItem
        Me.MnuModData = New System.Windows.Forms.MenuItem
        Me.MnuSeparador1 = New System.Windows.Forms.MenuItem
        Me.MnuAplicaCanvis = New System.Windows.Forms.MenuItem
        Me.MnuCancelaCanvis = New System.Windows.Forms.MenuItem
        Me.MnuComm = New System.Windows.Forms.MenuItem
        Me.MnuRecuperarAparell = New System.Windows.Forms.MenuItem
        Me.MnuEnviarAparell = New System.Windows.Forms.MenuItem
        Me.MnuInspector = New System.Windows.Forms.MenuItem
        Me.MnuSeparador3 = New System.Windows.Forms.MenuItem
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TPGral = New System.Windows.Forms.TabPage
        Me.UC420 = New fenviRio.uC420
        Me.UCHist = New fenviRio.uCHist
        Me.UCInfoGral = New fenviRio.uCInfoGral
        Me.UCInterf = New fenviRio.uCInterf
        Me.TPMTreball = New System.Windows.Forms.TabPage
        Me.UCMTRL3 = New fenviRio.uCMTRL
        Me.UCMTRL2 = New fenviRio.uCMTRL
        Me.UCMTRL1 = New fenviRio.uCMTRL
        Me.TPTimer = New System.Windows.Forms.TabPage
        Me.UCTRL3 = New fenviRio.uCTRL
        Me.UCTRL2 = New fenviRio.uCTRL
        Me.UCTRL1 = New fenviRio.uCTRL
        Me.TPLog = New System.Windows.Forms.TabPage
        Me.UCLog = New fenviRio.uCLog
        Me.UCDisplay = New fenviRio.uCDisplay
        Me.LblModel = New System.Windows.Forms.Label
        Me.TabControl.SuspendLayout()
        Me.TPGral.SuspendLayout()
        Me.TPMTreball.SuspendLayout()
        Me.TPTimer.SuspendLayout()
        Me.TPLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuSAB
        '
        Me.mnuSAB.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFitxer, Me.MnuEdit, Me.MnuComm})
        '
        'mnuFitxer
        '
        Me.mnuFitxer.Index = 0
        Me.mnuFitxer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRecuperar, Me.MnuGuardar, Me.MnuGuardarCom, Me.MnuTancar, Me.MnuSeparador2})
        Me.mnuFitxer.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.mnuFitxer.Text = "Fitxer"
        '
        'MnuRecuperar
        '
        Me.MnuRecuperar.Index = 0
        Me.MnuRecuperar.MergeOrder = 50
        Me.MnuRecuperar.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuRecuperar.Text = "Recuperar de fitxer"
        '
        'MnuGuardar
        '
        Me.MnuGuardar.Index = 1
        Me.MnuGuardar.MergeOrder = 51
        Me.MnuGuardar.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuGuardar.Text = "Guardar a fitxer"
        '
        'MnuGuardarCom
        '
        Me.MnuGuardarCom.Index = 2
        Me.MnuGuardarCom.MergeOrder = 52
        Me.MnuGuardarCom.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuGuardarCom.Text = "Guardar a fitxer com"
        '
        'MnuTancar
        '
        Me.MnuTancar.Index = 3
        Me.MnuTancar.MergeOrder = 20
        Me.MnuTancar.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuTancar.Text = "tancar"
        '
        'MnuSeparador2
        '
        Me.MnuSeparador2.Index = 4
        Me.MnuSeparador2.MergeOrder = 21
        Me.MnuSeparador2.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuSeparador2.Text = "-"
        '
        'MnuEdit
        '
        Me.MnuEdit.Index = 1
        Me.MnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuModData, Me.MnuSeparador1, Me.MnuAplicaCanvis, Me.MnuCancelaCanvis})
        Me.MnuEdit.MergeOrder = 1
        Me.MnuEdit.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuEdit.Text = "Edició"
        '
        'MnuModData
        '
        Me.MnuModData.Index = 0
        Me.MnuModData.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuModData.Text = "Modificar dades"
        '
        'MnuSeparador1
        '
        Me.MnuSeparador1.Index = 1
        Me.MnuSeparador1.MergeOrder = 1
        Me.MnuSeparador1.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuSeparador1.Text = "-"
        '
        'MnuAplicaCanvis
        '
        Me.MnuAplicaCanvis.Index = 2
        Me.MnuAplicaCanvis.MergeOrder = 2
        Me.MnuAplicaCanvis.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuAplicaCanvis.Text = "Aplica Canvis"
        '
        'MnuCancelaCanvis
        '
        Me.MnuCancelaCanvis.Index = 3
        Me.MnuCancelaCanvis.MergeOrder = 3
        Me.MnuCancelaCanvis.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuCancelaCanvis.Text = "Cancela Canvis"
        '
        'MnuComm
        '
        Me.MnuComm.Index = 2
        Me.MnuComm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRecuperarAparell, Me.MnuEnviarAparell, Me.MnuInspector, Me.MnuSeparador3})
        Me.MnuComm.MergeOrder = 2
        Me.MnuComm.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuComm.Text = "Comunicacions"
        '
        'MnuRecuperarAparell
        '
        Me.MnuRecuperarAparell.Index = 0
        Me.MnuRecuperarAparell.Text = "Recuperar de l'aparell"
        '
        'MnuEnviarAparell
        '
        Me.MnuEnviarAparell.Index = 1
        Me.MnuEnviarAparell.Text = "Enviar a l'aparell"
        '
        'MnuInspector
        '
        Me.MnuInspector.Index = 2
        Me.MnuInspector.Text = "Inspector"
        '
        'MnuSeparador3
        '
        Me.MnuSeparador3.Index = 3
        Me.MnuSeparador3.Text = "-"
        '
        'TabControl
        '
        Me.TabControl.Controls.AddRange(New System.Windows.Forms.Control() {Me.TPGral, Me.TPMTreball, Me.TPTimer, Me.TPLog})
        Me.TabControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl.ItemSize = New System.Drawing.Size(57, 18)
        Me.TabControl.Location = New System.Drawing.Point(8, 8)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(806, 500)
        Me.TabControl.TabIndex = 7
        '
        'TPGral
        '
        Me.TPGral.Controls.AddRange(New System.Windows.Forms.Control() {Me.UC420, Me.UCHist, Me.UCInfoGral, Me.UCInterf})
        Me.TPGral.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPGral.Location = New System.Drawing.Point(4, 22)
        Me.TPGral.Name = "TPGral"
        Me.TPGral.Size = New System.Drawing.Size(798, 474)
        Me.TPGral.TabIndex = 0
        Me.TPGral.Text = "General"
        '
        'UC420
        '
        Me.UC420.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UC420.Location = New System.Drawing.Point(512, 16)
        Me.UC420.Name = "UC420"
        Me.UC420.Size = New System.Drawing.Size(216, 152)
        Me.UC420.TabIndex = 8
        Me.UC420.v20mA = 0
        Me.UC420.v4mA = 0
        Me.UC420.vMax = Nothing
        Me.UC420.vMin = Nothing
        '
        'UCHist
        '
        Me.UCHist.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCHist.Location = New System.Drawing.Point(320, 232)
        Me.UCHist.Name = "UCHist"
        Me.UCHist.Size = New System.Drawing.Size(216, 192)
        Me.UCHist.TabIndex = 7
        Me.UCHist.vHist1 = 0
        Me.UCHist.vHist2 = 0
        Me.UCHist.vHist3 = 0
        Me.UCHist.vHist4 = 0
        '
        'UCInfoGral
        '
        Me.UCInfoGral.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCInfoGral.Location = New System.Drawing.Point(16, 16)
        Me.UCInfoGral.Name = "UCInfoGral"
        Me.UCInfoGral.Size = New System.Drawing.Size(264, 424)
        Me.UCInfoGral.TabIndex = 3
        '
        'UCInterf
        '
        Me.UCInterf.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCInterf.Location = New System.Drawing.Point(288, 16)
        Me.UCInterf.Name = "UCInterf"
        Me.UCInterf.Size = New System.Drawing.Size(216, 192)
        Me.UCInterf.TabIndex = 4
        '
        'TPMTreball
        '
        Me.TPMTreball.Controls.AddRange(New System.Windows.Forms.Control() {Me.UCMTRL3, Me.UCMTRL2, Me.UCMTRL1})
        Me.TPMTreball.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPMTreball.Location = New System.Drawing.Point(4, 22)
        Me.TPMTreball.Name = "TPMTreball"
        Me.TPMTreball.Size = New System.Drawing.Size(798, 474)
        Me.TPMTreball.TabIndex = 1
        Me.TPMTreball.Text = "ModeTreball"
        Me.TPMTreball.Visible = False
        '
        'UCMTRL3
        '
        Me.UCMTRL3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCMTRL3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCMTRL3.Location = New System.Drawing.Point(543, 0)
        Me.UCMTRL3.Name = "UCMTRL3"
        Me.UCMTRL3.Size = New System.Drawing.Size(240, 472)
        Me.UCMTRL3.TabIndex = 2
        '
        'UCMTRL2
        '
        Me.UCMTRL2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCMTRL2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCMTRL2.Location = New System.Drawing.Point(282, 0)
        Me.UCMTRL2.Name = "UCMTRL2"
        Me.UCMTRL2.Size = New System.Drawing.Size(240, 472)
        Me.UCMTRL2.TabIndex = 1
        '
        'UCMTRL1
        '
        Me.UCMTRL1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCMTRL1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCMTRL1.Location = New System.Drawing.Point(21, 0)
        Me.UCMTRL1.Name = "UCMTRL1"
        Me.UCMTRL1.Size = New System.Drawing.Size(240, 472)
        Me.UCMTRL1.TabIndex = 0
        '
        'TPTimer
        '
        Me.TPTimer.Controls.AddRange(New System.Windows.Forms.Control() {Me.UCTRL3, Me.UCTRL2, Me.UCTRL1})
        Me.TPTimer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPTimer.Location = New System.Drawing.Point(4, 22)
        Me.TPTimer.Name = "TPTimer"
        Me.TPTimer.Size = New System.Drawing.Size(798, 474)
        Me.TPTimer.TabIndex = 2
        Me.TPTimer.Text = "Temporització"
        Me.TPTimer.Visible = False
        '
        'UCTRL3
        '
        Me.UCTRL3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCTRL3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCTRL3.Location = New System.Drawing.Point(543, 16)
        Me.UCTRL3.Name = "UCTRL3"
        Me.UCTRL3.Size = New System.Drawing.Size(240, 392)
        Me.UCTRL3.TabIndex = 2
        '
        'UCTRL2
        '
        Me.UCTRL2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCTRL2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCTRL2.Location = New System.Drawing.Point(282, 16)
        Me.UCTRL2.Name = "UCTRL2"
        Me.UCTRL2.Size = New System.Drawing.Size(240, 392)
        Me.UCTRL2.TabIndex = 1
        '
        'UCTRL1
        '
        Me.UCTRL1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCTRL1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCTRL1.Location = New System.Drawing.Point(21, 16)
        Me.UCTRL1.Name = "UCTRL1"
        Me.UCTRL1.Size = New System.Drawing.Size(240, 392)
        Me.UCTRL1.TabIndex = 0
        '
        'TPLog
        '
        Me.TPLog.Controls.AddRange(New System.Windows.Forms.Control() {Me.UCLog, Me.UCDisplay})
        Me.TPLog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPLog.Location = New System.Drawing.Point(4, 22)
        Me.TPLog.Name = "TPLog"
        Me.TPLog.Size = New System.Drawing.Size(798, 474)
        Me.TPLog.TabIndex = 3
        Me.TPLog.Text = "Inspector"
        Me.TPLog.Visible = False
        '
        'UCLog
        '
        Me.UCLog.BackColor = System.Drawing.Color.Teal
        Me.UCLog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCLog.Name = "UCLog"
        Me.UCLog.Size = New System.Drawing.Size(392, 474)
        Me.UCLog.TabIndex = 2
        '
        'UCDisplay
        '
        Me.UCDisplay.BackColor = System.Drawing.Color.Teal
        Me.UCDisplay.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UCDisplay.Location = New System.Drawing.Point(392, 0)
        Me.UCDisplay.Name = "UCDisplay"
        Me.UCDisplay.Size = New System.Drawing.Size(402, 474)
        Me.UCDisplay.stRL1 = False
        Me.UCDisplay.stRL2 = False
        Me.UCDisplay.stRL3 = False
        Me.UCDisplay.TabIndex = 1
        '
        'LblModel
        '
        Me.LblModel.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblModel.Location = New System.Drawing.Point(8, 521)
        Me.LblModel.Name = "LblModel"
        Me.LblModel.Size = New System.Drawing.Size(232, 40)
        Me.LblModel.TabIndex = 6
        Me.LblModel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SAB
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(816, 565)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl, Me.LblModel})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuSAB
        Me.Name = "SAB"
        Me.Text = "SAB"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl.ResumeLayout(False)
        Me.TPGral.ResumeLayout(False)
        Me.TPMTreball.ResumeLayout(False)
        Me.TPTimer.ResumeLayout(False)
        Me.TPLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents MnuModData As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTancar As System.Windows.Forms.MenuItem
    Friend WithEvents LblModel As System.Windows.Forms.Label
    Friend WithEvents mnuSAB As System.Windows.Forms.MainMenu
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TPLog As System.Windows.Forms.TabPage
    Friend WithEvents MnuRecuperarAparell As System.Windows.Forms.MenuItem
    Friend WithEvents MnuComm As System.Windows.Forms.MenuItem
    Friend WithEvents UCInfoGral As fenviRio.uCInfoGral
    Friend WithEvents UCInterf As fenviRio.uCInterf
    Friend WithEvents UC420 As fenviRio.uC420
    Friend WithEvents UCHist As fenviRio.uCHist
    Friend WithEvents UCMTRL1 As fenviRio.uCMTRL
    Friend WithEvents UCMTRL2 As fenviRio.uCMTRL
    Friend WithEvents UCMTRL3 As fenviRio.uCMTRL
    Friend WithEvents MnuSeparador2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEnviarAparell As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInspector As System.Windows.Forms.MenuItem
    Friend WithEvents UCTRL1 As fenviRio.uCTRL
    Friend WithEvents MnuSeparador3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCancelaCanvis As System.Windows.Forms.MenuItem
    Friend WithEvents UCTRL2 As fenviRio.uCTRL
    Friend WithEvents TPGral As System.Windows.Forms.TabPage
    Friend WithEvents UCTRL3 As fenviRio.uCTRL
    Friend WithEvents TPMTreball As System.Windows.Forms.TabPage
    Friend WithEvents TPTimer As System.Windows.Forms.TabPage
    Friend WithEvents UCDisplay As fenviRio.uCDisplay
    Friend WithEvents UCLog As fenviRio.uCLog
    Friend WithEvents MnuAplicaCanvis As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGuardarCom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFitxer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRecuperar As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGuardar As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSeparador1 As System.Windows.Forms.MenuItem

End Class
