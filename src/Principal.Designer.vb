Partial Class Principal

    'Form reemplaça el mètode Dispose per netejar la llista de components.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerit per el Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Friend WithEvents MnuAjuda As System.Windows.Forms.MenuItem
	Friend WithEvents MnuComm As System.Windows.Forms.MenuItem
	Friend WithEvents ToolBarGen As System.Windows.Forms.ToolBar
	Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
	Friend WithEvents MnuEines As System.Windows.Forms.MenuItem
	Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
	Friend WithEvents TB_Test3 As System.Windows.Forms.TextBox
	Friend WithEvents ToolBarDev As System.Windows.Forms.ToolBar
	Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
	Friend WithEvents TmrPool As System.Windows.Forms.Timer
	Friend WithEvents mnuFitxer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuEdit As System.Windows.Forms.MenuItem
	Friend WithEvents TB_Copyrigth As System.Windows.Forms.TextBox
	Friend WithEvents LblProcesBusqueda As System.Windows.Forms.Label
	Friend WithEvents BtnStopSearch As System.Windows.Forms.Button
	Friend WithEvents BtnSalirAbout As System.Windows.Forms.Button
	Friend WithEvents MnuNou As System.Windows.Forms.MenuItem
	Friend WithEvents MnuNouNivell As System.Windows.Forms.MenuItem
	Friend WithEvents MnuNouV1fCA As System.Windows.Forms.MenuItem
	Friend WithEvents PanelPresentacio As System.Windows.Forms.Panel
	Friend WithEvents MnuNouV1fCC As System.Windows.Forms.MenuItem
	Friend WithEvents MnuNouV3f As System.Windows.Forms.MenuItem
	Friend WithEvents MnuNouICA As System.Windows.Forms.MenuItem
	Friend WithEvents TRetard As System.Windows.Forms.Timer
	Friend WithEvents MnuNouICC As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrir As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrirNivell As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrirV1fCA As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrirV1fCC As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrirV3f As System.Windows.Forms.MenuItem
	Friend WithEvents ArbreDevices As System.Windows.Forms.TreeView
	Friend WithEvents MnuObrirICA As System.Windows.Forms.MenuItem
	Friend WithEvents MnuObrirICC As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSortir As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercar As System.Windows.Forms.MenuItem
	Friend WithEvents MnuOpcions As System.Windows.Forms.MenuItem
	Friend WithEvents TB_Test1 As System.Windows.Forms.TextBox
	Friend WithEvents MnuAjudaAjuda As System.Windows.Forms.MenuItem
	Friend WithEvents CanalCom As AxMSCommLib.AxMSComm
	Friend WithEvents MnuReferentA As System.Windows.Forms.MenuItem
	Friend WithEvents TBExit As System.Windows.Forms.ToolBarButton
	Friend WithEvents barraMenu As System.Windows.Forms.MainMenu
	Friend WithEvents TBSearch As System.Windows.Forms.ToolBarButton
	Friend WithEvents TmrCheckBox As System.Windows.Forms.Timer
	Friend WithEvents TBBSAA As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBImatgesList As System.Windows.Forms.ImageList
	Friend WithEvents TBBSAB As System.Windows.Forms.ToolBarButton
	Friend WithEvents TVImageList As System.Windows.Forms.ImageList
	Friend WithEvents TBBSAC As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSNI As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSAD As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVO As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSAJ As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVP As System.Windows.Forms.MenuItem
	Friend WithEvents TimerInici As System.Windows.Forms.Timer
	Friend WithEvents TBBSNI As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSNI As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSVA As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVO As System.Windows.Forms.MenuItem
	Friend WithEvents PB_franjaInf As System.Windows.Forms.PictureBox
	Friend WithEvents TBBSVC As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVP As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSVH As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuSeparador1 As System.Windows.Forms.MenuItem
	Friend WithEvents BtnTest As System.Windows.Forms.Button
	Friend WithEvents TBBSVI As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVA As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSVO As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVH As System.Windows.Forms.MenuItem
	Friend WithEvents TBVersioAplicacio As System.Windows.Forms.TextBox
	Friend WithEvents TBBSVP As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVC As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSHA As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSVI As System.Windows.Forms.MenuItem
	Friend WithEvents TBBSHG As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSAA As System.Windows.Forms.MenuItem
	Friend WithEvents TmrBlinkPool As System.Windows.Forms.Timer
	Friend WithEvents TBEines As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSAC As System.Windows.Forms.MenuItem
	Friend WithEvents TComm As System.Windows.Forms.Timer
	Friend WithEvents TBAjuda As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSAB As System.Windows.Forms.MenuItem
	Friend WithEvents TPagImageList As System.Windows.Forms.ImageList
	Friend WithEvents TBLoadFile As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuNouSAD As System.Windows.Forms.MenuItem
	Friend WithEvents TmrTreeView As System.Windows.Forms.Timer
	Friend WithEvents TBSaveFile As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVA As System.Windows.Forms.MenuItem
	Friend WithEvents TBSaveFileAs As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVH As System.Windows.Forms.MenuItem
	Friend WithEvents Dev_sep6 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBClose As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVC As System.Windows.Forms.MenuItem
	Friend WithEvents TBReceive As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSVI As System.Windows.Forms.MenuItem
	Friend WithEvents Sep5 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBSend As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSAA As System.Windows.Forms.MenuItem
	Friend WithEvents Sep61 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBLog As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSAC As System.Windows.Forms.MenuItem
	Friend WithEvents TBEdit As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSAB As System.Windows.Forms.MenuItem
	Friend WithEvents Dev_sep3 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBEd_OK As System.Windows.Forms.ToolBarButton
	Friend WithEvents MnuObrirSAD As System.Windows.Forms.MenuItem
	Friend WithEvents TBEd_Cancel As System.Windows.Forms.ToolBarButton
	Friend WithEvents TBAplicacio As System.Windows.Forms.TextBox
	Friend WithEvents Dev_sep5 As System.Windows.Forms.ToolBarButton
	Friend WithEvents PanelBusquedaAparells As System.Windows.Forms.Panel
	Friend WithEvents Sep10 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Sep11 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TmrTestChkData As System.Windows.Forms.Timer
	Friend WithEvents Sep2 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Sep3 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Sep4 As System.Windows.Forms.ToolBarButton
	Friend WithEvents TmrChkData As System.Windows.Forms.Timer
	Friend WithEvents Dev_sep1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Dev_sep2 As System.Windows.Forms.ToolBarButton
	Friend WithEvents PB_logo As System.Windows.Forms.PictureBox
	Friend WithEvents Sep0 As System.Windows.Forms.ToolBarButton
	Friend WithEvents SB_PanelComm As System.Windows.Forms.StatusBarPanel
	Friend WithEvents TB_Test2 As System.Windows.Forms.TextBox
	Friend WithEvents SB_PanelMFuncionament As System.Windows.Forms.StatusBarPanel
	Friend WithEvents SB_PanelCtrl As System.Windows.Forms.StatusBarPanel
	Friend WithEvents MnuObrirSAJ As System.Windows.Forms.MenuItem
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents MnuNouSAJ As System.Windows.Forms.MenuItem
    'NOTA: el procediment següent és necessari per al Windows Form Designer
    'Es pot modificar fent servir el Windows Form Designer.
    'No ho modifiqui fent servir l'editor de codi.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.barraMenu = New System.Windows.Forms.MainMenu()
        Me.mnuFitxer = New System.Windows.Forms.MenuItem()
        Me.MnuNou = New System.Windows.Forms.MenuItem()
        Me.MnuNouNivell = New System.Windows.Forms.MenuItem()
        Me.MnuNouSNI = New System.Windows.Forms.MenuItem()
        Me.MnuNouV1fCA = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVA = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVH = New System.Windows.Forms.MenuItem()
        Me.MnuNouV1fCC = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVC = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVI = New System.Windows.Forms.MenuItem()
        Me.MnuNouV3f = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVO = New System.Windows.Forms.MenuItem()
        Me.MnuNouSVP = New System.Windows.Forms.MenuItem()
        Me.MnuNouICA = New System.Windows.Forms.MenuItem()
        Me.MnuNouSAA = New System.Windows.Forms.MenuItem()
        Me.MnuNouSAC = New System.Windows.Forms.MenuItem()
        Me.MnuNouICC = New System.Windows.Forms.MenuItem()
        Me.MnuNouSAB = New System.Windows.Forms.MenuItem()
        Me.MnuNouSAD = New System.Windows.Forms.MenuItem()
        Me.MnuNouSAJ = New System.Windows.Forms.MenuItem()
        Me.MnuObrir = New System.Windows.Forms.MenuItem()
        Me.MnuObrirNivell = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSNI = New System.Windows.Forms.MenuItem()
        Me.MnuObrirV1fCA = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVA = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVH = New System.Windows.Forms.MenuItem()
        Me.MnuObrirV1fCC = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVC = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVI = New System.Windows.Forms.MenuItem()
        Me.MnuObrirV3f = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVO = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSVP = New System.Windows.Forms.MenuItem()
        Me.MnuObrirICA = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSAA = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSAC = New System.Windows.Forms.MenuItem()
        Me.MnuObrirICC = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSAB = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSAD = New System.Windows.Forms.MenuItem()
        Me.MnuObrirSAJ = New System.Windows.Forms.MenuItem()
        Me.MnuSeparador1 = New System.Windows.Forms.MenuItem()
        Me.MnuSortir = New System.Windows.Forms.MenuItem()
        Me.MnuEdit = New System.Windows.Forms.MenuItem()
        Me.MnuComm = New System.Windows.Forms.MenuItem()
        Me.MnuCercar = New System.Windows.Forms.MenuItem()
        Me.MnuEines = New System.Windows.Forms.MenuItem()
        Me.MnuOpcions = New System.Windows.Forms.MenuItem()
        Me.MnuAjuda = New System.Windows.Forms.MenuItem()
        Me.MnuAjudaAjuda = New System.Windows.Forms.MenuItem()
        Me.MnuReferentA = New System.Windows.Forms.MenuItem()
        Me.ToolBarGen = New System.Windows.Forms.ToolBar()
        Me.TBExit = New System.Windows.Forms.ToolBarButton()
        Me.Sep0 = New System.Windows.Forms.ToolBarButton()
        Me.TBSearch = New System.Windows.Forms.ToolBarButton()
        Me.Sep2 = New System.Windows.Forms.ToolBarButton()
        Me.Sep3 = New System.Windows.Forms.ToolBarButton()
        Me.TBBSNI = New System.Windows.Forms.ToolBarButton()
        Me.Sep4 = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVA = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVH = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVC = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVI = New System.Windows.Forms.ToolBarButton()
        Me.Sep5 = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVO = New System.Windows.Forms.ToolBarButton()
        Me.TBBSVP = New System.Windows.Forms.ToolBarButton()
        Me.Sep61 = New System.Windows.Forms.ToolBarButton()
        Me.TBBSAA = New System.Windows.Forms.ToolBarButton()
        Me.TBBSAB = New System.Windows.Forms.ToolBarButton()
        Me.TBBSAC = New System.Windows.Forms.ToolBarButton()
        Me.TBBSAD = New System.Windows.Forms.ToolBarButton()
        Me.TBBSAJ = New System.Windows.Forms.ToolBarButton()
        Me.Sep10 = New System.Windows.Forms.ToolBarButton()
        Me.TBBSHA = New System.Windows.Forms.ToolBarButton()
        Me.TBBSHG = New System.Windows.Forms.ToolBarButton()
        Me.Sep11 = New System.Windows.Forms.ToolBarButton()
        Me.TBEines = New System.Windows.Forms.ToolBarButton()
        Me.TBAjuda = New System.Windows.Forms.ToolBarButton()
        Me.TBImatgesList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarDev = New System.Windows.Forms.ToolBar()
        Me.TBLoadFile = New System.Windows.Forms.ToolBarButton()
        Me.TBSaveFile = New System.Windows.Forms.ToolBarButton()
        Me.TBSaveFileAs = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep1 = New System.Windows.Forms.ToolBarButton()
        Me.TBClose = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep2 = New System.Windows.Forms.ToolBarButton()
        Me.TBReceive = New System.Windows.Forms.ToolBarButton()
        Me.TBSend = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep3 = New System.Windows.Forms.ToolBarButton()
        Me.TBLog = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep5 = New System.Windows.Forms.ToolBarButton()
        Me.TBEdit = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep6 = New System.Windows.Forms.ToolBarButton()
        Me.TBEd_OK = New System.Windows.Forms.ToolBarButton()
        Me.TBEd_Cancel = New System.Windows.Forms.ToolBarButton()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.SB_PanelComm = New System.Windows.Forms.StatusBarPanel()
        Me.SB_PanelCtrl = New System.Windows.Forms.StatusBarPanel()
        Me.SB_PanelMFuncionament = New System.Windows.Forms.StatusBarPanel()
        Me.ArbreDevices = New System.Windows.Forms.TreeView()
        Me.TVImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TPagImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelBusquedaAparells = New System.Windows.Forms.Panel()
        Me.LblProcesBusqueda = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.BtnStopSearch = New System.Windows.Forms.Button()
        Me.PanelPresentacio = New System.Windows.Forms.Panel()
        Me.PB_logo = New System.Windows.Forms.PictureBox()
        Me.TBAplicacio = New System.Windows.Forms.TextBox()
        Me.TBVersioAplicacio = New System.Windows.Forms.TextBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TB_Copyrigth = New System.Windows.Forms.TextBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.BtnSalirAbout = New System.Windows.Forms.Button()
        Me.PB_franjaInf = New System.Windows.Forms.PictureBox()
        Me.TB_Test1 = New System.Windows.Forms.TextBox()
        Me.TB_Test2 = New System.Windows.Forms.TextBox()
        Me.TB_Test3 = New System.Windows.Forms.TextBox()
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.TRetard = New System.Windows.Forms.Timer(Me.components)
        Me.TComm = New System.Windows.Forms.Timer(Me.components)
        Me.TimerInici = New System.Windows.Forms.Timer(Me.components)
        Me.TmrPool = New System.Windows.Forms.Timer(Me.components)
        Me.TmrBlinkPool = New System.Windows.Forms.Timer(Me.components)
        Me.TmrTreeView = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCheckBox = New System.Windows.Forms.Timer(Me.components)
        Me.TmrChkData = New System.Windows.Forms.Timer(Me.components)
        Me.TmrTestChkData = New System.Windows.Forms.Timer(Me.components)
        Me.CanalCom = New AxMSCommLib.AxMSComm()
        CType(Me.SB_PanelComm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_PanelCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_PanelMFuncionament, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBusquedaAparells.SuspendLayout()
        Me.PanelPresentacio.SuspendLayout()
        Me.SuspendLayout()
        '
        'barraMenu
        '
        Me.barraMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFitxer, Me.MnuEdit, Me.MnuComm, Me.MnuEines, Me.MnuAjuda})
        '
        'mnuFitxer
        '
        Me.mnuFitxer.Index = 0
        Me.mnuFitxer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNou, Me.MnuObrir, Me.MnuSeparador1, Me.MnuSortir})
        Me.mnuFitxer.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.mnuFitxer.Text = "&Fitxer"
        '
        'MnuNou
        '
        Me.MnuNou.Index = 0
        Me.MnuNou.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouNivell, Me.MnuNouV1fCA, Me.MnuNouV1fCC, Me.MnuNouV3f, Me.MnuNouICA, Me.MnuNouICC})
        Me.MnuNou.Text = "&Nou"
        '
        'MnuNouNivell
        '
        Me.MnuNouNivell.Index = 0
        Me.MnuNouNivell.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSNI})
        Me.MnuNouNivell.Text = "&Nivell"
        '
        'MnuNouSNI
        '
        Me.MnuNouSNI.Index = 0
        Me.MnuNouSNI.Text = "SNI"
        '
        'MnuNouV1fCA
        '
        Me.MnuNouV1fCA.Index = 1
        Me.MnuNouV1fCA.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSVA, Me.MnuNouSVH})
        Me.MnuNouV1fCA.Text = "&Tensió monofàsica CA"
        '
        'MnuNouSVA
        '
        Me.MnuNouSVA.Index = 0
        Me.MnuNouSVA.Text = "SVA"
        '
        'MnuNouSVH
        '
        Me.MnuNouSVH.Index = 1
        Me.MnuNouSVH.Text = "SVH"
        '
        'MnuNouV1fCC
        '
        Me.MnuNouV1fCC.Index = 2
        Me.MnuNouV1fCC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSVC, Me.MnuNouSVI})
        Me.MnuNouV1fCC.Text = "T&ensió CC"
        '
        'MnuNouSVC
        '
        Me.MnuNouSVC.Index = 0
        Me.MnuNouSVC.Text = "SVC"
        '
        'MnuNouSVI
        '
        Me.MnuNouSVI.Index = 1
        Me.MnuNouSVI.Text = "SVI"
        '
        'MnuNouV3f
        '
        Me.MnuNouV3f.Index = 3
        Me.MnuNouV3f.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSVO, Me.MnuNouSVP})
        Me.MnuNouV3f.Text = "Tensió tri&fàsica"
        '
        'MnuNouSVO
        '
        Me.MnuNouSVO.Index = 0
        Me.MnuNouSVO.Text = "SVO"
        '
        'MnuNouSVP
        '
        Me.MnuNouSVP.Index = 1
        Me.MnuNouSVP.Text = "SVP"
        '
        'MnuNouICA
        '
        Me.MnuNouICA.Index = 4
        Me.MnuNouICA.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSAA, Me.MnuNouSAC})
        Me.MnuNouICA.Text = "Intensitat C&A"
        '
        'MnuNouSAA
        '
        Me.MnuNouSAA.Index = 0
        Me.MnuNouSAA.Text = "SAA"
        '
        'MnuNouSAC
        '
        Me.MnuNouSAC.Index = 1
        Me.MnuNouSAC.Text = "SAC"
        '
        'MnuNouICC
        '
        Me.MnuNouICC.Index = 5
        Me.MnuNouICC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNouSAB, Me.MnuNouSAD, Me.MnuNouSAJ})
        Me.MnuNouICC.Text = "Intensitat &CC"
        '
        'MnuNouSAB
        '
        Me.MnuNouSAB.Index = 0
        Me.MnuNouSAB.Text = "SAB"
        '
        'MnuNouSAD
        '
        Me.MnuNouSAD.Index = 1
        Me.MnuNouSAD.Text = "SAD"
        '
        'MnuNouSAJ
        '
        Me.MnuNouSAJ.Index = 2
        Me.MnuNouSAJ.Text = "SAJ"
        '
        'MnuObrir
        '
        Me.MnuObrir.Index = 1
        Me.MnuObrir.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirNivell, Me.MnuObrirV1fCA, Me.MnuObrirV1fCC, Me.MnuObrirV3f, Me.MnuObrirICA, Me.MnuObrirICC})
        Me.MnuObrir.Text = "&Obrir"
        '
        'MnuObrirNivell
        '
        Me.MnuObrirNivell.Index = 0
        Me.MnuObrirNivell.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSNI})
        Me.MnuObrirNivell.Text = "&Nivell"
        '
        'MnuObrirSNI
        '
        Me.MnuObrirSNI.Index = 0
        Me.MnuObrirSNI.Text = "SNI"
        '
        'MnuObrirV1fCA
        '
        Me.MnuObrirV1fCA.Index = 1
        Me.MnuObrirV1fCA.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSVA, Me.MnuObrirSVH})
        Me.MnuObrirV1fCA.Text = "&Tensió monofàsica CA"
        '
        'MnuObrirSVA
        '
        Me.MnuObrirSVA.Index = 0
        Me.MnuObrirSVA.Text = "SVA"
        '
        'MnuObrirSVH
        '
        Me.MnuObrirSVH.Index = 1
        Me.MnuObrirSVH.Text = "SVH"
        '
        'MnuObrirV1fCC
        '
        Me.MnuObrirV1fCC.Index = 2
        Me.MnuObrirV1fCC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSVC, Me.MnuObrirSVI})
        Me.MnuObrirV1fCC.Text = "T&ensió CC"
        '
        'MnuObrirSVC
        '
        Me.MnuObrirSVC.Index = 0
        Me.MnuObrirSVC.Text = "SVC"
        '
        'MnuObrirSVI
        '
        Me.MnuObrirSVI.Index = 1
        Me.MnuObrirSVI.Text = "SVI"
        '
        'MnuObrirV3f
        '
        Me.MnuObrirV3f.Index = 3
        Me.MnuObrirV3f.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSVO, Me.MnuObrirSVP})
        Me.MnuObrirV3f.Text = "Tensió tri&fàsica"
        '
        'MnuObrirSVO
        '
        Me.MnuObrirSVO.Index = 0
        Me.MnuObrirSVO.Text = "SVO"
        '
        'MnuObrirSVP
        '
        Me.MnuObrirSVP.Index = 1
        Me.MnuObrirSVP.Text = "SVP"
        '
        'MnuObrirICA
        '
        Me.MnuObrirICA.Index = 4
        Me.MnuObrirICA.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSAA, Me.MnuObrirSAC})
        Me.MnuObrirICA.Text = "Intensitat C&A"
        '
        'MnuObrirSAA
        '
        Me.MnuObrirSAA.Index = 0
        Me.MnuObrirSAA.Text = "SAA"
        '
        'MnuObrirSAC
        '
        Me.MnuObrirSAC.Index = 1
        Me.MnuObrirSAC.Text = "SAC"
        '
        'MnuObrirICC
        '
        Me.MnuObrirICC.Index = 5
        Me.MnuObrirICC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuObrirSAB, Me.MnuObrirSAD, Me.MnuObrirSAJ})
        Me.MnuObrirICC.Text = "Intensitat &CC"
        '
        'MnuObrirSAB
        '
        Me.MnuObrirSAB.Index = 0
        Me.MnuObrirSAB.Text = "SAB"
        '
        'MnuObrirSAD
        '
        Me.MnuObrirSAD.Index = 1
        Me.MnuObrirSAD.Text = "SAD"
        '
        'MnuObrirSAJ
        '
        Me.MnuObrirSAJ.Index = 2
        Me.MnuObrirSAJ.Text = "SAJ"
        '
        'MnuSeparador1
        '
        Me.MnuSeparador1.Index = 2
        Me.MnuSeparador1.MergeOrder = 98
        Me.MnuSeparador1.Text = "-"
        '
        'MnuSortir
        '
        Me.MnuSortir.Index = 3
        Me.MnuSortir.MergeOrder = 99
        Me.MnuSortir.Text = "&Sortir"
        '
        'MnuEdit
        '
        Me.MnuEdit.Index = 1
        Me.MnuEdit.MergeOrder = 1
        Me.MnuEdit.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuEdit.Text = "E&dició"
        '
        'MnuComm
        '
        Me.MnuComm.Index = 2
        Me.MnuComm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCercar})
        Me.MnuComm.MergeOrder = 2
        Me.MnuComm.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuComm.Text = "&Comunicació"
        '
        'MnuCercar
        '
        Me.MnuCercar.Index = 0
        Me.MnuCercar.Text = "Cercar &aparells"
        '
        'MnuEines
        '
        Me.MnuEines.Index = 3
        Me.MnuEines.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuOpcions})
        Me.MnuEines.MergeOrder = 3
        Me.MnuEines.Text = "&Eines"
        '
        'MnuOpcions
        '
        Me.MnuOpcions.Index = 0
        Me.MnuOpcions.Text = "&Opcions"
        '
        'MnuAjuda
        '
        Me.MnuAjuda.Index = 4
        Me.MnuAjuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAjudaAjuda, Me.MnuReferentA})
        Me.MnuAjuda.MergeOrder = 4
        Me.MnuAjuda.Text = "&Ajuda"
        '
        'MnuAjudaAjuda
        '
        Me.MnuAjudaAjuda.Index = 0
        Me.MnuAjudaAjuda.Text = "&Ajuda"
        '
        'MnuReferentA
        '
        Me.MnuReferentA.Index = 1
        Me.MnuReferentA.Text = "&Referent a"
        '
        'ToolBarGen
        '
        Me.ToolBarGen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ToolBarGen.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBExit, Me.Sep0, Me.TBSearch, Me.Sep2, Me.Sep3, Me.TBBSNI, Me.Sep4, Me.TBBSVA, Me.TBBSVH, Me.TBBSVC, Me.TBBSVI, Me.Sep5, Me.TBBSVO, Me.TBBSVP, Me.Sep61, Me.TBBSAA, Me.TBBSAB, Me.TBBSAC, Me.TBBSAD, Me.TBBSAJ, Me.Sep10, Me.TBBSHA, Me.TBBSHG, Me.Sep11, Me.TBEines, Me.TBAjuda})
        Me.ToolBarGen.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBarGen.DropDownArrows = True
        Me.ToolBarGen.ImageList = Me.TBImatgesList
        Me.ToolBarGen.Location = New System.Drawing.Point(0, 0)
        Me.ToolBarGen.Name = "ToolBarGen"
        Me.ToolBarGen.ShowToolTips = True
        Me.ToolBarGen.Size = New System.Drawing.Size(1016, 43)
        Me.ToolBarGen.TabIndex = 0
        '
        'TBExit
        '
        Me.TBExit.ToolTipText = "Sortida"
        '
        'Sep0
        '
        Me.Sep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBSearch
        '
        Me.TBSearch.ToolTipText = "Cercar aparells"
        '
        'Sep2
        '
        Me.Sep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Sep3
        '
        Me.Sep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBBSNI
        '
        Me.TBBSNI.ToolTipText = "Relé control de nivell"
        '
        'Sep4
        '
        Me.Sep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBBSVA
        '
        Me.TBBSVA.ToolTipText = "Relé control de tensió en CA monofàsica propia"
        '
        'TBBSVH
        '
        Me.TBBSVH.ToolTipText = "Relé control de tensió en CA monofàsica secundaria"
        '
        'TBBSVC
        '
        Me.TBBSVC.ToolTipText = "Relé control de tensió en CC propia"
        '
        'TBBSVI
        '
        Me.TBBSVI.ToolTipText = "Relé control de tensió en CC secundaria"
        '
        'Sep5
        '
        Me.Sep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBBSVO
        '
        Me.TBBSVO.ToolTipText = "Relé control de tensió trifàsica sense neutre"
        '
        'TBBSVP
        '
        Me.TBBSVP.ToolTipText = "Relé control de tensió trifàsica amb neutre"
        '
        'Sep61
        '
        Me.Sep61.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBBSAA
        '
        Me.TBBSAA.ToolTipText = "Relé intensitat en CA"
        '
        'TBBSAB
        '
        Me.TBBSAB.ToolTipText = "Relé intensitat en CC"
        '
        'TBBSAC
        '
        Me.TBBSAC.ToolTipText = "Relé intensitat en CA mitjançant shunt extern"
        '
        'TBBSAD
        '
        Me.TBBSAD.ToolTipText = "Relé intensitat en CC mitjançant shunt extern"
        '
        'TBBSAJ
        '
        Me.TBBSAJ.ToolTipText = "Relé intensitat en CC amb bucle 4-20mA"
        '
        'Sep10
        '
        Me.Sep10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBBSHA
        '
        Me.TBBSHA.ToolTipText = "Relé control tacomètric"
        '
        'TBBSHG
        '
        Me.TBBSHG.ToolTipText = "Relé control anemòmetric"
        '
        'Sep11
        '
        Me.Sep11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBEines
        '
        Me.TBEines.ToolTipText = "Opcions"
        '
        'TBAjuda
        '
        Me.TBAjuda.ToolTipText = "Ajuda"
        '
        'TBImatgesList
        '
        Me.TBImatgesList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.TBImatgesList.ImageSize = New System.Drawing.Size(32, 32)
        Me.TBImatgesList.TransparentColor = System.Drawing.Color.Silver
        '
        'ToolBarDev
        '
        Me.ToolBarDev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ToolBarDev.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBLoadFile, Me.TBSaveFile, Me.TBSaveFileAs, Me.Dev_sep1, Me.TBClose, Me.Dev_sep2, Me.TBReceive, Me.TBSend, Me.Dev_sep3, Me.TBLog, Me.Dev_sep5, Me.TBEdit, Me.Dev_sep6, Me.TBEd_OK, Me.TBEd_Cancel})
        Me.ToolBarDev.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBarDev.DropDownArrows = True
        Me.ToolBarDev.ImageList = Me.TBImatgesList
        Me.ToolBarDev.Location = New System.Drawing.Point(192, 43)
        Me.ToolBarDev.Name = "ToolBarDev"
        Me.ToolBarDev.ShowToolTips = True
        Me.ToolBarDev.Size = New System.Drawing.Size(824, 43)
        Me.ToolBarDev.TabIndex = 51
        '
        'TBLoadFile
        '
        Me.TBLoadFile.Enabled = False
        Me.TBLoadFile.ImageIndex = 0
        Me.TBLoadFile.ToolTipText = "Recuperar de fitxer..."
        '
        'TBSaveFile
        '
        Me.TBSaveFile.Enabled = False
        Me.TBSaveFile.ImageIndex = 1
        Me.TBSaveFile.ToolTipText = "Guardar a fitxer"
        '
        'TBSaveFileAs
        '
        Me.TBSaveFileAs.Enabled = False
        Me.TBSaveFileAs.ImageIndex = 22
        Me.TBSaveFileAs.ToolTipText = "Guardar a fitxer com..."
        '
        'Dev_sep1
        '
        Me.Dev_sep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBClose
        '
        Me.TBClose.Enabled = False
        Me.TBClose.ImageIndex = 21
        Me.TBClose.ToolTipText = "Tancar aparell"
        '
        'Dev_sep2
        '
        Me.Dev_sep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBReceive
        '
        Me.TBReceive.Enabled = False
        Me.TBReceive.ImageIndex = 3
        Me.TBReceive.ToolTipText = "Capturar dades de l'aparell"
        '
        'TBSend
        '
        Me.TBSend.Enabled = False
        Me.TBSend.ImageIndex = 4
        Me.TBSend.ToolTipText = "Enviar dades a l'aparell"
        '
        'Dev_sep3
        '
        Me.Dev_sep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBLog
        '
        Me.TBLog.Enabled = False
        Me.TBLog.ToolTipText = "Inspector"
        '
        'Dev_sep5
        '
        Me.Dev_sep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBEdit
        '
        Me.TBEdit.Enabled = False
        Me.TBEdit.ImageIndex = 20
        Me.TBEdit.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.TBEdit.ToolTipText = "Modificar dades"
        '
        'Dev_sep6
        '
        Me.Dev_sep6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBEd_OK
        '
        Me.TBEd_OK.Enabled = False
        Me.TBEd_OK.ImageIndex = 18
        Me.TBEd_OK.ToolTipText = "Aceptar"
        '
        'TBEd_Cancel
        '
        Me.TBEd_Cancel.Enabled = False
        Me.TBEd_Cancel.ImageIndex = 19
        Me.TBEd_Cancel.ToolTipText = "Cancelar"
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 692)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.SB_PanelComm, Me.SB_PanelCtrl, Me.SB_PanelMFuncionament})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(1016, 22)
        Me.StatusBar.TabIndex = 2
        '
        'SB_PanelComm
        '
        Me.SB_PanelComm.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.SB_PanelComm.Width = 600
        '
        'SB_PanelCtrl
        '
        Me.SB_PanelCtrl.Width = 200
        '
        'SB_PanelMFuncionament
        '
        Me.SB_PanelMFuncionament.Width = 200
        '
        'ArbreDevices
        '
        Me.ArbreDevices.Dock = System.Windows.Forms.DockStyle.Left
        Me.ArbreDevices.ImageList = Me.TVImageList
        Me.ArbreDevices.Location = New System.Drawing.Point(0, 43)
        Me.ArbreDevices.Name = "ArbreDevices"
        Me.ArbreDevices.Size = New System.Drawing.Size(192, 633)
        Me.ArbreDevices.TabIndex = 50
        '
        'TVImageList
        '
        Me.TVImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.TVImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.TVImageList.TransparentColor = System.Drawing.Color.White
        '
        'TPagImageList
        '
        Me.TPagImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.TPagImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.TPagImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'PanelBusquedaAparells
        '
        Me.PanelBusquedaAparells.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBusquedaAparells.Controls.Add(Me.BtnStopSearch)
        Me.PanelBusquedaAparells.Controls.Add(Me.ProgressBar)
        Me.PanelBusquedaAparells.Controls.Add(Me.LblProcesBusqueda)
        Me.PanelBusquedaAparells.Location = New System.Drawing.Point(416, 312)
        Me.PanelBusquedaAparells.Name = "PanelBusquedaAparells"
        Me.PanelBusquedaAparells.Size = New System.Drawing.Size(192, 144)
        Me.PanelBusquedaAparells.TabIndex = 4
        Me.PanelBusquedaAparells.Visible = False
        '
        'LblProcesBusqueda
        '
        Me.LblProcesBusqueda.Location = New System.Drawing.Point(8, 8)
        Me.LblProcesBusqueda.Name = "LblProcesBusqueda"
        Me.LblProcesBusqueda.Size = New System.Drawing.Size(176, 32)
        Me.LblProcesBusqueda.TabIndex = 0
        Me.LblProcesBusqueda.Text = "Cerca d'aparells"
        Me.LblProcesBusqueda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 56)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(176, 24)
        Me.ProgressBar.TabIndex = 1
        '
        'BtnStopSearch
        '
        Me.BtnStopSearch.Location = New System.Drawing.Point(40, 96)
        Me.BtnStopSearch.Name = "BtnStopSearch"
        Me.BtnStopSearch.Size = New System.Drawing.Size(112, 32)
        Me.BtnStopSearch.TabIndex = 2
        Me.BtnStopSearch.Text = "Aturar cerca"
        '
        'PanelPresentacio
        '
        Me.PanelPresentacio.BackColor = System.Drawing.SystemColors.Window
        Me.PanelPresentacio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPresentacio.Controls.Add(Me.BtnSalirAbout)
        Me.PanelPresentacio.Controls.Add(Me.PictureBox5)
        Me.PanelPresentacio.Controls.Add(Me.TB_Copyrigth)
        Me.PanelPresentacio.Controls.Add(Me.PictureBox4)
        Me.PanelPresentacio.Controls.Add(Me.TBVersioAplicacio)
        Me.PanelPresentacio.Controls.Add(Me.TBAplicacio)
        Me.PanelPresentacio.Controls.Add(Me.PB_logo)
        Me.PanelPresentacio.Location = New System.Drawing.Point(416, 104)
        Me.PanelPresentacio.Name = "PanelPresentacio"
        Me.PanelPresentacio.Size = New System.Drawing.Size(384, 520)
        Me.PanelPresentacio.TabIndex = 5
        '
        'PB_logo
        '
        Me.PB_logo.Location = New System.Drawing.Point(16, 16)
        Me.PB_logo.Name = "PB_logo"
        Me.PB_logo.Size = New System.Drawing.Size(80, 80)
        Me.PB_logo.TabIndex = 0
        Me.PB_logo.TabStop = False
        '
        'TBAplicacio
        '
        Me.TBAplicacio.BackColor = System.Drawing.SystemColors.Window
        Me.TBAplicacio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBAplicacio.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAplicacio.Location = New System.Drawing.Point(112, 24)
        Me.TBAplicacio.Name = "TBAplicacio"
        Me.TBAplicacio.ReadOnly = True
        Me.TBAplicacio.Size = New System.Drawing.Size(256, 24)
        Me.TBAplicacio.TabIndex = 1
        Me.TBAplicacio.TabStop = False
        Me.TBAplicacio.Text = "fenviRio"
        '
        'TBVersioAplicacio
        '
        Me.TBVersioAplicacio.BackColor = System.Drawing.SystemColors.Window
        Me.TBVersioAplicacio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBVersioAplicacio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVersioAplicacio.Location = New System.Drawing.Point(112, 64)
        Me.TBVersioAplicacio.Name = "TBVersioAplicacio"
        Me.TBVersioAplicacio.ReadOnly = True
        Me.TBVersioAplicacio.Size = New System.Drawing.Size(256, 14)
        Me.TBVersioAplicacio.TabIndex = 2
        Me.TBVersioAplicacio.TabStop = False
        Me.TBVersioAplicacio.Text = ""
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox4.Location = New System.Drawing.Point(16, 104)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(352, 2)
        Me.PictureBox4.TabIndex = 3
        Me.PictureBox4.TabStop = False
        '
        'TB_Copyrigth
        '
        Me.TB_Copyrigth.BackColor = System.Drawing.SystemColors.Window
        Me.TB_Copyrigth.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_Copyrigth.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Copyrigth.Location = New System.Drawing.Point(16, 112)
        Me.TB_Copyrigth.Multiline = True
        Me.TB_Copyrigth.Name = "TB_Copyrigth"
        Me.TB_Copyrigth.ReadOnly = True
        Me.TB_Copyrigth.Size = New System.Drawing.Size(352, 336)
        Me.TB_Copyrigth.TabIndex = 4
        Me.TB_Copyrigth.TabStop = False
        Me.TB_Copyrigth.Text = ""
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox5.Location = New System.Drawing.Point(16, 456)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(352, 2)
        Me.PictureBox5.TabIndex = 5
        Me.PictureBox5.TabStop = False
        '
        'BtnSalirAbout
        '
        Me.BtnSalirAbout.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSalirAbout.Location = New System.Drawing.Point(144, 472)
        Me.BtnSalirAbout.Name = "BtnSalirAbout"
        Me.BtnSalirAbout.Size = New System.Drawing.Size(96, 32)
        Me.BtnSalirAbout.TabIndex = 6
        Me.BtnSalirAbout.Text = "Aceptar"
        Me.BtnSalirAbout.Visible = False
        '
        'PB_franjaInf
        '
        Me.PB_franjaInf.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PB_franjaInf.Location = New System.Drawing.Point(0, 676)
        Me.PB_franjaInf.Name = "PB_franjaInf"
        Me.PB_franjaInf.Size = New System.Drawing.Size(1016, 16)
        Me.PB_franjaInf.TabIndex = 3
        Me.PB_franjaInf.TabStop = False
        '
        'TB_Test1
        '
        Me.TB_Test1.Location = New System.Drawing.Point(208, 648)
        Me.TB_Test1.Name = "TB_Test1"
        Me.TB_Test1.Size = New System.Drawing.Size(40, 20)
        Me.TB_Test1.TabIndex = 6
        Me.TB_Test1.Text = ""
        Me.TB_Test1.Visible = False
        '
        'TB_Test2
        '
        Me.TB_Test2.Location = New System.Drawing.Point(256, 648)
        Me.TB_Test2.Name = "TB_Test2"
        Me.TB_Test2.Size = New System.Drawing.Size(200, 20)
        Me.TB_Test2.TabIndex = 7
        Me.TB_Test2.Text = ""
        Me.TB_Test2.Visible = False
        '
        'TB_Test3
        '
        Me.TB_Test3.Location = New System.Drawing.Point(464, 648)
        Me.TB_Test3.Name = "TB_Test3"
        Me.TB_Test3.Size = New System.Drawing.Size(40, 20)
        Me.TB_Test3.TabIndex = 8
        Me.TB_Test3.Text = ""
        Me.TB_Test3.Visible = False
        '
        'BtnTest
        '
        Me.BtnTest.Location = New System.Drawing.Point(512, 648)
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.Size = New System.Drawing.Size(48, 20)
        Me.BtnTest.TabIndex = 9
        Me.BtnTest.Text = "Test"
        Me.BtnTest.Visible = False
        '
        'TmrPool
        '
        Me.TmrPool.Interval = 500
        '
        'TmrBlinkPool
        '
        Me.TmrBlinkPool.Interval = 500
        '
        'CanalCom
        '
        Me.CanalCom.Location = New System.Drawing.Point(976, 648)
        Me.CanalCom.Name = "CanalCom"
        Me.CanalCom.Size = New System.Drawing.Size(32, 32)
        Me.CanalCom.TabIndex = 10
        Me.CanalCom.Visible = False
        '
        'Principal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1016, 714)
        Me.Controls.Add(Me.PanelPresentacio)
        Me.Controls.Add(Me.PanelBusquedaAparells)
        Me.Controls.Add(Me.TB_Test1)
        Me.Controls.Add(Me.TB_Test2)
        Me.Controls.Add(Me.TB_Test3)
        Me.Controls.Add(Me.BtnTest)
        Me.Controls.Add(Me.ToolBarDev)
        Me.Controls.Add(Me.ArbreDevices)
        Me.Controls.Add(Me.PB_franjaInf)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ToolBarGen)
        Me.Controls.Add(Me.CanalCom)
        Me.IsMdiContainer = True
        Me.Menu = Me.barraMenu
        Me.Name = "Principal"
        Me.Text = "fenviRio"
        CType(Me.SB_PanelComm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_PanelCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_PanelMFuncionament, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBusquedaAparells.ResumeLayout(False)
        Me.PanelPresentacio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
