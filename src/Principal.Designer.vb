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
End Class
