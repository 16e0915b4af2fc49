Partial Class SVI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TBPndt5 As System.Windows.Forms.TextBox
    Friend WithEvents LblPndt5 As System.Windows.Forms.Label
    Friend WithEvents LblDspl4 As System.Windows.Forms.Label
    Friend WithEvents TBDspl4 As System.Windows.Forms.TextBox
    Friend WithEvents LblDspl5 As System.Windows.Forms.Label
    Friend WithEvents TBPndt4 As System.Windows.Forms.TextBox
    Friend WithEvents LblPndt6 As System.Windows.Forms.Label
    Friend WithEvents LblPndt4 As System.Windows.Forms.Label
    Friend WithEvents LblDspl3 As System.Windows.Forms.Label
    Friend WithEvents TBDspl3 As System.Windows.Forms.TextBox
    Friend WithEvents TBPndt6 As System.Windows.Forms.TextBox
    Friend WithEvents TBDspl6 As System.Windows.Forms.TextBox
    Friend WithEvents LblDspl6 As System.Windows.Forms.Label
    Friend WithEvents TBPndt3 As System.Windows.Forms.TextBox
    Friend WithEvents LblPndt3 As System.Windows.Forms.Label
    Friend WithEvents LblPndt7 As System.Windows.Forms.Label
    Friend WithEvents LblDspl2 As System.Windows.Forms.Label
    Friend WithEvents LblPndt2 As System.Windows.Forms.Label
    Friend WithEvents TBPndt7 As System.Windows.Forms.TextBox
    Friend WithEvents TBDspl7 As System.Windows.Forms.TextBox
    Friend WithEvents LblPndt1 As System.Windows.Forms.Label
    Friend WithEvents LblDspl7 As System.Windows.Forms.Label
    Friend WithEvents TBLSC2CG As System.Windows.Forms.TextBox
    Friend WithEvents LblDspl1 As System.Windows.Forms.Label
    Friend WithEvents TBLSC3CG As System.Windows.Forms.TextBox
    Friend WithEvents mnuSVI As System.Windows.Forms.MainMenu
    Friend WithEvents TBLSC4CG As System.Windows.Forms.TextBox
    Friend WithEvents TBLSC5CG As System.Windows.Forms.TextBox
    Friend WithEvents TBLSC6CG As System.Windows.Forms.TextBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents MnuComm As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents TBLSC7CG As System.Windows.Forms.TextBox
    Friend WithEvents TBCDspl7 As System.Windows.Forms.TextBox
    Friend WithEvents TBCDspl6 As System.Windows.Forms.TextBox
    Friend WithEvents TBCDspl5 As System.Windows.Forms.TextBox
    Friend WithEvents TBCDspl4 As System.Windows.Forms.TextBox
    Friend WithEvents LblModel As System.Windows.Forms.Label
    Friend WithEvents UCDisplay As uCDisplay
    Friend WithEvents UCLog As uCLog
    Friend WithEvents TPLog As System.Windows.Forms.TabPage
    Friend WithEvents UCTRL1 As uCTRL
    Friend WithEvents MnuSeparador1 As System.Windows.Forms.MenuItem
    Friend WithEvents UCTRL2 As uCTRL
    Friend WithEvents UCTRL3 As uCTRL
    Friend WithEvents TPTimer As System.Windows.Forms.TabPage
    Friend WithEvents UCMTRL1 As uCMTRL
    Friend WithEvents TBCDspl3 As System.Windows.Forms.TextBox
    Friend WithEvents UCMTRL2 As uCMTRL
    Friend WithEvents UCMTRL3 As uCMTRL
    Friend WithEvents TBPndt1 As System.Windows.Forms.TextBox
    Friend WithEvents TPMTreball As System.Windows.Forms.TabPage
    Friend WithEvents TBPndt2 As System.Windows.Forms.TextBox
    Friend WithEvents UCInterf As uCInterf
    Friend WithEvents TBDspl1 As System.Windows.Forms.TextBox
    Friend WithEvents UCInfoGral As uCInfoGral
    Friend WithEvents TBDspl2 As System.Windows.Forms.TextBox
    Friend WithEvents UC420 As uC420
    Friend WithEvents UCHist As uCHist
    Friend WithEvents mnuFitxer As System.Windows.Forms.MenuItem
    Friend WithEvents TPGral As System.Windows.Forms.TabPage
    Friend WithEvents MnuSeparador3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInspector As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEnviarAparell As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRecuperarAparell As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCancelaCanvis As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAplicaCanvis As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModData As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSeparador2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTancar As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGuardarCom As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGuardar As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRecuperar As System.Windows.Forms.MenuItem
    Friend WithEvents TBCDspl2 As System.Windows.Forms.TextBox
    Friend WithEvents TBCDspl1 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt7 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt6 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt5 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt4 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt3 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt2 As System.Windows.Forms.TextBox
    Friend WithEvents TBCPndt1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelLSC As System.Windows.Forms.Label
    Friend WithEvents LblCtesPndt As System.Windows.Forms.Label
    Friend WithEvents LblCtesDspl As System.Windows.Forms.Label
    Friend WithEvents TBDspl5 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SVI))
        Me.mnuSVI = New System.Windows.Forms.MainMenu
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
        Me.LblCtesPndt = New System.Windows.Forms.Label
        Me.LblCtesDspl = New System.Windows.Forms.Label
        Me.TBCPndt7 = New System.Windows.Forms.TextBox
        Me.TBCPndt6 = New System.Windows.Forms.TextBox
        Me.TBCPndt5 = New System.Windows.Forms.TextBox
        Me.TBCPndt4 = New System.Windows.Forms.TextBox
        Me.TBCPndt3 = New System.Windows.Forms.TextBox
        Me.TBCPndt2 = New System.Windows.Forms.TextBox
        Me.TBCPndt1 = New System.Windows.Forms.TextBox
        Me.TBCDspl7 = New System.Windows.Forms.TextBox
        Me.TBCDspl6 = New System.Windows.Forms.TextBox
        Me.TBCDspl5 = New System.Windows.Forms.TextBox
        Me.TBCDspl4 = New System.Windows.Forms.TextBox
        Me.TBCDspl3 = New System.Windows.Forms.TextBox
        Me.TBCDspl2 = New System.Windows.Forms.TextBox
        Me.TBCDspl1 = New System.Windows.Forms.TextBox
        Me.LabelLSC = New System.Windows.Forms.Label
        Me.TBLSC7CG = New System.Windows.Forms.TextBox
        Me.TBLSC6CG = New System.Windows.Forms.TextBox
        Me.TBLSC5CG = New System.Windows.Forms.TextBox
        Me.TBLSC4CG = New System.Windows.Forms.TextBox
        Me.TBLSC3CG = New System.Windows.Forms.TextBox
        Me.TBLSC2CG = New System.Windows.Forms.TextBox
        Me.LblPndt7 = New System.Windows.Forms.Label
        Me.TBPndt7 = New System.Windows.Forms.TextBox
        Me.TBDspl7 = New System.Windows.Forms.TextBox
        Me.LblDspl7 = New System.Windows.Forms.Label
        Me.LblPndt6 = New System.Windows.Forms.Label
        Me.TBPndt6 = New System.Windows.Forms.TextBox
        Me.TBDspl6 = New System.Windows.Forms.TextBox
        Me.LblDspl6 = New System.Windows.Forms.Label
        Me.LblPndt5 = New System.Windows.Forms.Label
        Me.TBPndt5 = New System.Windows.Forms.TextBox
        Me.TBDspl5 = New System.Windows.Forms.TextBox
        Me.LblDspl5 = New System.Windows.Forms.Label
        Me.LblPndt4 = New System.Windows.Forms.Label
        Me.TBPndt4 = New System.Windows.Forms.TextBox
        Me.TBDspl4 = New System.Windows.Forms.TextBox
        Me.LblDspl4 = New System.Windows.Forms.Label
        Me.LblPndt3 = New System.Windows.Forms.Label
        Me.TBPndt3 = New System.Windows.Forms.TextBox
        Me.TBDspl3 = New System.Windows.Forms.TextBox
        Me.LblDspl3 = New System.Windows.Forms.Label
        Me.LblPndt2 = New System.Windows.Forms.Label
        Me.TBPndt2 = New System.Windows.Forms.TextBox
        Me.TBDspl2 = New System.Windows.Forms.TextBox
        Me.LblDspl2 = New System.Windows.Forms.Label
        Me.LblPndt1 = New System.Windows.Forms.Label
        Me.TBPndt1 = New System.Windows.Forms.TextBox
        Me.UCHist = New uCHist
        Me.UC420 = New uC420
        Me.UCInfoGral = New uCInfoGral
        Me.UCInterf = New uCInterf
        Me.TBDspl1 = New System.Windows.Forms.TextBox
        Me.LblDspl1 = New System.Windows.Forms.Label
        Me.TPMTreball = New System.Windows.Forms.TabPage
        Me.UCMTRL3 = New uCMTRL
        Me.UCMTRL2 = New uCMTRL
        Me.UCMTRL1 = New uCMTRL
        Me.TPTimer = New System.Windows.Forms.TabPage
        Me.UCTRL3 = New uCTRL
        Me.UCTRL2 = New uCTRL
        Me.UCTRL1 = New uCTRL
        Me.TPLog = New System.Windows.Forms.TabPage
        Me.UCLog = New uCLog
        Me.UCDisplay = New uCDisplay
        Me.LblModel = New System.Windows.Forms.Label
        Me.TabControl.SuspendLayout()
        Me.TPGral.SuspendLayout()
        Me.TPMTreball.SuspendLayout()
        Me.TPTimer.SuspendLayout()
        Me.TPLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuSVI
        '
        Me.mnuSVI.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFitxer, Me.MnuEdit, Me.MnuComm})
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
        Me.TPGral.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblCtesPndt, Me.LblCtesDspl, Me.TBCPndt7, Me.TBCPndt6, Me.TBCPndt5, Me.TBCPndt4, Me.TBCPndt3, Me.TBCPndt2, Me.TBCPndt1, Me.TBCDspl7, Me.TBCDspl6, Me.TBCDspl5, Me.TBCDspl4, Me.TBCDspl3, Me.TBCDspl2, Me.TBCDspl1, Me.LabelLSC, Me.TBLSC7CG, Me.TBLSC6CG, Me.TBLSC5CG, Me.TBLSC4CG, Me.TBLSC3CG, Me.TBLSC2CG, Me.LblPndt7, Me.TBPndt7, Me.TBDspl7, Me.LblDspl7, Me.LblPndt6, Me.TBPndt6, Me.TBDspl6, Me.LblDspl6, Me.LblPndt5, Me.TBPndt5, Me.TBDspl5, Me.LblDspl5, Me.LblPndt4, Me.TBPndt4, Me.TBDspl4, Me.LblDspl4, Me.LblPndt3, Me.TBPndt3, Me.TBDspl3, Me.LblDspl3, Me.LblPndt2, Me.TBPndt2, Me.TBDspl2, Me.LblDspl2, Me.LblPndt1, Me.TBPndt1, Me.UCHist, Me.UC420, Me.UCInfoGral, Me.UCInterf, Me.TBDspl1, Me.LblDspl1})
        Me.TPGral.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPGral.Location = New System.Drawing.Point(4, 22)
        Me.TPGral.Name = "TPGral"
        Me.TPGral.Size = New System.Drawing.Size(798, 474)
        Me.TPGral.TabIndex = 0
        Me.TPGral.Text = "General"
        '
        'LblCtesPndt
        '
        Me.LblCtesPndt.Location = New System.Drawing.Point(696, 200)
        Me.LblCtesPndt.Name = "LblCtesPndt"
        Me.LblCtesPndt.Size = New System.Drawing.Size(88, 23)
        Me.LblCtesPndt.TabIndex = 77
        Me.LblCtesPndt.Text = "CONSTANTS"
        '
        'LblCtesDspl
        '
        Me.LblCtesDspl.Location = New System.Drawing.Point(440, 200)
        Me.LblCtesDspl.Name = "LblCtesDspl"
        Me.LblCtesDspl.Size = New System.Drawing.Size(88, 23)
        Me.LblCtesDspl.TabIndex = 76
        Me.LblCtesDspl.Text = "CONSTANTS"
        '
        'TBCPndt7
        '
        Me.TBCPndt7.Location = New System.Drawing.Point(696, 416)
        Me.TBCPndt7.Name = "TBCPndt7"
        Me.TBCPndt7.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt7.TabIndex = 75
        Me.TBCPndt7.Text = "TBCPndt7"
        '
        'TBCPndt6
        '
        Me.TBCPndt6.Location = New System.Drawing.Point(696, 384)
        Me.TBCPndt6.Name = "TBCPndt6"
        Me.TBCPndt6.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt6.TabIndex = 74
        Me.TBCPndt6.Text = "TBCPndt6"
        '
        'TBCPndt5
        '
        Me.TBCPndt5.Location = New System.Drawing.Point(696, 352)
        Me.TBCPndt5.Name = "TBCPndt5"
        Me.TBCPndt5.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt5.TabIndex = 73
        Me.TBCPndt5.Text = "TBCPndt5"
        '
        'TBCPndt4
        '
        Me.TBCPndt4.Location = New System.Drawing.Point(696, 320)
        Me.TBCPndt4.Name = "TBCPndt4"
        Me.TBCPndt4.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt4.TabIndex = 72
        Me.TBCPndt4.Text = "TBCPndt4"
        '
        'TBCPndt3
        '
        Me.TBCPndt3.Location = New System.Drawing.Point(696, 288)
        Me.TBCPndt3.Name = "TBCPndt3"
        Me.TBCPndt3.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt3.TabIndex = 71
        Me.TBCPndt3.Text = "TBCPndt3"
        '
        'TBCPndt2
        '
        Me.TBCPndt2.Location = New System.Drawing.Point(696, 256)
        Me.TBCPndt2.Name = "TBCPndt2"
        Me.TBCPndt2.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt2.TabIndex = 70
        Me.TBCPndt2.Text = "TBCPndt2"
        '
        'TBCPndt1
        '
        Me.TBCPndt1.Location = New System.Drawing.Point(696, 224)
        Me.TBCPndt1.Name = "TBCPndt1"
        Me.TBCPndt1.Size = New System.Drawing.Size(88, 21)
        Me.TBCPndt1.TabIndex = 69
        Me.TBCPndt1.Text = "TBCPndt1"
        '
        'TBCDspl7
        '
        Me.TBCDspl7.Location = New System.Drawing.Point(440, 416)
        Me.TBCDspl7.Name = "TBCDspl7"
        Me.TBCDspl7.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl7.TabIndex = 68
        Me.TBCDspl7.Text = "TBCDspl7"
        '
        'TBCDspl6
        '
        Me.TBCDspl6.Location = New System.Drawing.Point(440, 384)
        Me.TBCDspl6.Name = "TBCDspl6"
        Me.TBCDspl6.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl6.TabIndex = 67
        Me.TBCDspl6.Text = "TBCDspl6"
        '
        'TBCDspl5
        '
        Me.TBCDspl5.Location = New System.Drawing.Point(440, 352)
        Me.TBCDspl5.Name = "TBCDspl5"
        Me.TBCDspl5.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl5.TabIndex = 66
        Me.TBCDspl5.Text = "TBCDspl5"
        '
        'TBCDspl4
        '
        Me.TBCDspl4.Location = New System.Drawing.Point(440, 320)
        Me.TBCDspl4.Name = "TBCDspl4"
        Me.TBCDspl4.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl4.TabIndex = 65
        Me.TBCDspl4.Text = "TBCDspl4"
        '
        'TBCDspl3
        '
        Me.TBCDspl3.Location = New System.Drawing.Point(440, 288)
        Me.TBCDspl3.Name = "TBCDspl3"
        Me.TBCDspl3.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl3.TabIndex = 64
        Me.TBCDspl3.Text = "TBCDspl3"
        '
        'TBCDspl2
        '
        Me.TBCDspl2.Location = New System.Drawing.Point(440, 256)
        Me.TBCDspl2.Name = "TBCDspl2"
        Me.TBCDspl2.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl2.TabIndex = 63
        Me.TBCDspl2.Text = "TBCDspl2"
        '
        'TBCDspl1
        '
        Me.TBCDspl1.Location = New System.Drawing.Point(440, 224)
        Me.TBCDspl1.Name = "TBCDspl1"
        Me.TBCDspl1.Size = New System.Drawing.Size(88, 21)
        Me.TBCDspl1.TabIndex = 62
        Me.TBCDspl1.Text = "TBCDspl1"
        '
        'LabelLSC
        '
        Me.LabelLSC.Location = New System.Drawing.Point(24, 448)
        Me.LabelLSC.Name = "LabelLSC"
        Me.LabelLSC.Size = New System.Drawing.Size(136, 23)
        Me.LabelLSC.TabIndex = 61
        Me.LabelLSC.Text = "LSC2, 3, 4, 5, 6, 7CG"
        '
        'TBLSC7CG
        '
        Me.TBLSC7CG.Location = New System.Drawing.Point(688, 448)
        Me.TBLSC7CG.Name = "TBLSC7CG"
        Me.TBLSC7CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC7CG.TabIndex = 60
        Me.TBLSC7CG.Text = "TextBox6"
        '
        'TBLSC6CG
        '
        Me.TBLSC6CG.Location = New System.Drawing.Point(584, 448)
        Me.TBLSC6CG.Name = "TBLSC6CG"
        Me.TBLSC6CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC6CG.TabIndex = 59
        Me.TBLSC6CG.Text = "TextBox5"
        '
        'TBLSC5CG
        '
        Me.TBLSC5CG.Location = New System.Drawing.Point(480, 448)
        Me.TBLSC5CG.Name = "TBLSC5CG"
        Me.TBLSC5CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC5CG.TabIndex = 58
        Me.TBLSC5CG.Text = "TextBox4"
        '
        'TBLSC4CG
        '
        Me.TBLSC4CG.Location = New System.Drawing.Point(384, 448)
        Me.TBLSC4CG.Name = "TBLSC4CG"
        Me.TBLSC4CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC4CG.TabIndex = 57
        Me.TBLSC4CG.Text = "TextBox3"
        '
        'TBLSC3CG
        '
        Me.TBLSC3CG.Location = New System.Drawing.Point(288, 448)
        Me.TBLSC3CG.Name = "TBLSC3CG"
        Me.TBLSC3CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC3CG.TabIndex = 56
        Me.TBLSC3CG.Text = "TextBox2"
        '
        'TBLSC2CG
        '
        Me.TBLSC2CG.Location = New System.Drawing.Point(184, 448)
        Me.TBLSC2CG.Name = "TBLSC2CG"
        Me.TBLSC2CG.Size = New System.Drawing.Size(88, 21)
        Me.TBLSC2CG.TabIndex = 55
        Me.TBLSC2CG.Text = "TextBox1"
        '
        'LblPndt7
        '
        Me.LblPndt7.Location = New System.Drawing.Point(544, 416)
        Me.LblPndt7.Name = "LblPndt7"
        Me.LblPndt7.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt7.TabIndex = 53
        Me.LblPndt7.Text = "Pndt7"
        '
        'TBPndt7
        '
        Me.TBPndt7.Location = New System.Drawing.Point(592, 416)
        Me.TBPndt7.Name = "TBPndt7"
        Me.TBPndt7.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt7.TabIndex = 52
        Me.TBPndt7.Text = "TBPndt7"
        '
        'TBDspl7
        '
        Me.TBDspl7.Location = New System.Drawing.Point(336, 416)
        Me.TBDspl7.Name = "TBDspl7"
        Me.TBDspl7.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl7.TabIndex = 50
        Me.TBDspl7.Text = "TBDspl7"
        '
        'LblDspl7
        '
        Me.LblDspl7.Location = New System.Drawing.Point(288, 416)
        Me.LblDspl7.Name = "LblDspl7"
        Me.LblDspl7.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl7.TabIndex = 51
        Me.LblDspl7.Text = "Dspl7"
        '
        'LblPndt6
        '
        Me.LblPndt6.Location = New System.Drawing.Point(544, 384)
        Me.LblPndt6.Name = "LblPndt6"
        Me.LblPndt6.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt6.TabIndex = 49
        Me.LblPndt6.Text = "Pndt6"
        '
        'TBPndt6
        '
        Me.TBPndt6.Location = New System.Drawing.Point(592, 384)
        Me.TBPndt6.Name = "TBPndt6"
        Me.TBPndt6.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt6.TabIndex = 48
        Me.TBPndt6.Text = "TBPndt6"
        '
        'TBDspl6
        '
        Me.TBDspl6.Location = New System.Drawing.Point(336, 384)
        Me.TBDspl6.Name = "TBDspl6"
        Me.TBDspl6.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl6.TabIndex = 46
        Me.TBDspl6.Text = "TBDspl6"
        '
        'LblDspl6
        '
        Me.LblDspl6.Location = New System.Drawing.Point(288, 384)
        Me.LblDspl6.Name = "LblDspl6"
        Me.LblDspl6.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl6.TabIndex = 47
        Me.LblDspl6.Text = "Dspl6"
        '
        'LblPndt5
        '
        Me.LblPndt5.Location = New System.Drawing.Point(544, 352)
        Me.LblPndt5.Name = "LblPndt5"
        Me.LblPndt5.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt5.TabIndex = 45
        Me.LblPndt5.Text = "Pndt5"
        '
        'TBPndt5
        '
        Me.TBPndt5.Location = New System.Drawing.Point(592, 352)
        Me.TBPndt5.Name = "TBPndt5"
        Me.TBPndt5.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt5.TabIndex = 44
        Me.TBPndt5.Text = "TBPndt5"
        '
        'TBDspl5
        '
        Me.TBDspl5.Location = New System.Drawing.Point(336, 352)
        Me.TBDspl5.Name = "TBDspl5"
        Me.TBDspl5.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl5.TabIndex = 42
        Me.TBDspl5.Text = "TBDspl5"
        '
        'LblDspl5
        '
        Me.LblDspl5.Location = New System.Drawing.Point(288, 352)
        Me.LblDspl5.Name = "LblDspl5"
        Me.LblDspl5.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl5.TabIndex = 43
        Me.LblDspl5.Text = "Dspl5"
        '
        'LblPndt4
        '
        Me.LblPndt4.Location = New System.Drawing.Point(544, 320)
        Me.LblPndt4.Name = "LblPndt4"
        Me.LblPndt4.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt4.TabIndex = 41
        Me.LblPndt4.Text = "Pndt4"
        '
        'TBPndt4
        '
        Me.TBPndt4.Location = New System.Drawing.Point(592, 320)
        Me.TBPndt4.Name = "TBPndt4"
        Me.TBPndt4.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt4.TabIndex = 40
        Me.TBPndt4.Text = "TBPndt4"
        '
        'TBDspl4
        '
        Me.TBDspl4.Location = New System.Drawing.Point(336, 320)
        Me.TBDspl4.Name = "TBDspl4"
        Me.TBDspl4.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl4.TabIndex = 38
        Me.TBDspl4.Text = "TBDspl4"
        '
        'LblDspl4
        '
        Me.LblDspl4.Location = New System.Drawing.Point(288, 320)
        Me.LblDspl4.Name = "LblDspl4"
        Me.LblDspl4.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl4.TabIndex = 39
        Me.LblDspl4.Text = "Dspl4"
        '
        'LblPndt3
        '
        Me.LblPndt3.Location = New System.Drawing.Point(544, 288)
        Me.LblPndt3.Name = "LblPndt3"
        Me.LblPndt3.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt3.TabIndex = 37
        Me.LblPndt3.Text = "Pndt3"
        '
        'TBPndt3
        '
        Me.TBPndt3.Location = New System.Drawing.Point(592, 288)
        Me.TBPndt3.Name = "TBPndt3"
        Me.TBPndt3.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt3.TabIndex = 54
        Me.TBPndt3.Text = "TBPndt3"
        '
        'TBDspl3
        '
        Me.TBDspl3.Location = New System.Drawing.Point(336, 288)
        Me.TBDspl3.Name = "TBDspl3"
        Me.TBDspl3.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl3.TabIndex = 34
        Me.TBDspl3.Text = "TBDspl3"
        '
        'LblDspl3
        '
        Me.LblDspl3.Location = New System.Drawing.Point(288, 288)
        Me.LblDspl3.Name = "LblDspl3"
        Me.LblDspl3.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl3.TabIndex = 35
        Me.LblDspl3.Text = "Dspl3"
        '
        'LblPndt2
        '
        Me.LblPndt2.Location = New System.Drawing.Point(544, 256)
        Me.LblPndt2.Name = "LblPndt2"
        Me.LblPndt2.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt2.TabIndex = 33
        Me.LblPndt2.Text = "Pndt2"
        '
        'TBPndt2
        '
        Me.TBPndt2.Location = New System.Drawing.Point(592, 256)
        Me.TBPndt2.Name = "TBPndt2"
        Me.TBPndt2.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt2.TabIndex = 32
        Me.TBPndt2.Text = "TBPndt2"
        '
        'TBDspl2
        '
        Me.TBDspl2.Location = New System.Drawing.Point(336, 256)
        Me.TBDspl2.Name = "TBDspl2"
        Me.TBDspl2.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl2.TabIndex = 30
        Me.TBDspl2.Text = "TBDspl2"
        '
        'LblDspl2
        '
        Me.LblDspl2.Location = New System.Drawing.Point(288, 256)
        Me.LblDspl2.Name = "LblDspl2"
        Me.LblDspl2.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl2.TabIndex = 31
        Me.LblDspl2.Text = "Dspl2"
        '
        'LblPndt1
        '
        Me.LblPndt1.Location = New System.Drawing.Point(544, 224)
        Me.LblPndt1.Name = "LblPndt1"
        Me.LblPndt1.Size = New System.Drawing.Size(40, 23)
        Me.LblPndt1.TabIndex = 29
        Me.LblPndt1.Text = "Pndt1"
        '
        'TBPndt1
        '
        Me.TBPndt1.Location = New System.Drawing.Point(592, 224)
        Me.TBPndt1.Name = "TBPndt1"
        Me.TBPndt1.Size = New System.Drawing.Size(88, 21)
        Me.TBPndt1.TabIndex = 28
        Me.TBPndt1.Text = "TBPndt1"
        '
        'UCHist
        '
        Me.UCHist.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UCHist.Location = New System.Drawing.Point(568, 8)
        Me.UCHist.Name = "UCHist"
        Me.UCHist.Size = New System.Drawing.Size(216, 192)
        Me.UCHist.TabIndex = 7
        Me.UCHist.vHist1 = 0
        Me.UCHist.vHist2 = 0
        Me.UCHist.vHist3 = 0
        Me.UCHist.vHist4 = 0
        '
        'UC420
        '
        Me.UC420.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UC420.Location = New System.Drawing.Point(512, 16)
        Me.UC420.Name = "UC420"
        Me.UC420.Size = New System.Drawing.Size(216, 152)
        Me.UC420.TabIndex = 5
        Me.UC420.v20mA = 0
        Me.UC420.v4mA = 0
        Me.UC420.vMax = Nothing
        Me.UC420.vMin = Nothing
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
        'TBDspl1
        '
        Me.TBDspl1.Location = New System.Drawing.Point(336, 224)
        Me.TBDspl1.Name = "TBDspl1"
        Me.TBDspl1.Size = New System.Drawing.Size(88, 21)
        Me.TBDspl1.TabIndex = 8
        Me.TBDspl1.Text = "TBDspl1"
        '
        'LblDspl1
        '
        Me.LblDspl1.Location = New System.Drawing.Point(288, 224)
        Me.LblDspl1.Name = "LblDspl1"
        Me.LblDspl1.Size = New System.Drawing.Size(40, 23)
        Me.LblDspl1.TabIndex = 9
        Me.LblDspl1.Text = "Dspl1"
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
        Me.LblModel.BackColor = System.Drawing.SystemColors.Info
        Me.LblModel.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblModel.Location = New System.Drawing.Point(8, 521)
        Me.LblModel.Name = "LblModel"
        Me.LblModel.Size = New System.Drawing.Size(232, 40)
        Me.LblModel.TabIndex = 6
        Me.LblModel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SVI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(816, 565)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl, Me.LblModel})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuSVI
        Me.Name = "SVI"
        Me.Text = "SVI"
        Me.TabControl.ResumeLayout(False)
        Me.TPGral.ResumeLayout(False)
        Me.TPMTreball.ResumeLayout(False)
        Me.TPTimer.ResumeLayout(False)
        Me.TPLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
