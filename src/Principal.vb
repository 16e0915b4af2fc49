''' <summary>
''' Main window: the device tree, the general and per-device toolbars, the serial port, and the
''' timers that drive search, polling and log blinking.
''' </summary>
Public Class Principal
    Inherits System.Windows.Forms.Form

#Region " Codi generat per el Windows Form Designer "

    Public Sub New()
        MyBase.New()

        'L'assignació és necessària per al Windows Form Designer.
        InitializeComponent()

        'Afegiu el codi del constructor després de IniclialitzarComponent

    End Sub

#End Region

#Region "Variables publiques i propietats"
    'Pel control de reintent de contacte en cas de no rebre resposta
    Dim nR_tick, nR_click, nR_as As Integer
    ''' <summary>
    ''' These flags are set elsewhere and cleared together by the TmrCheckBox tick.
    ''' </summary>
    Public changingPartialValueR1, changingPartialValueR2, changingPartialValueR3 As Boolean
    Private sFileName As String
    Private sWidth, sHeight As Integer
    Public treeViewEventArgs As TreeViewEventArgs
    ' Propietats públiques
    ' Nom de l'arxiu
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value
        End Set
    End Property

#End Region
#Region "Procediments i funcions de serveis públics"

    ''' <summary>
    ''' Toggles the "&gt; &gt; &gt;" markers on a log tab caption so the tab blinks while polling.
    ''' str is ByRef and callers pass TPLog.Text, a property, so VB copies the edited string back
    ''' into the caption when the call returns.
    ''' </summary>
    Public Sub canviantTextLog(ByRef str As String, ByVal mLog As Boolean)
        'ADVERTENCIA: substituir en tots els formularis
        Dim posEJ As Integer = InStr(str, ">")
        Dim posEsp As Integer = InStr(str, " ")
        If mLog = False Then 'Si s'atura Polling
            ' With polling off, everything from the first ">" on is dropped and trailing blanks
            ' are trimmed. Both "Log > > >" and "Log> > > " go back to "Log".
            If posEJ <> 0 Then
                str = Trim(str.Substring(0, posEJ - 1))
            End If
        Else 'Si s'activa Polling
            If posEJ = 0 Then
                str = str + " > > >"
            Else
                ' With polling on the text cycles on each call. "Log" becomes "Log > > >". That
                ' ends in ">" and becomes "Log> > > " (cut at the first space). That no longer
                ' ends in ">", so it becomes "Log > > >" again.
                If str.Substring(str.Length - 1) = ">" Then  'Si la tercera 
                    ' The cut at the first space assumes the label before the markers has no space
                    ' of its own. A label with a space loses everything after it.
                    str = str.Substring(0, posEsp - 1)       'lletra és EJ
                    str = str + "> > > "
                Else
                    str = str.Substring(0, posEJ - 1)
                    str = str + " > > >"
                End If
            End If
        End If
    End Sub

    Public Sub desHabilitaControlsEntrada(ByVal activarDesactivar As Boolean)
        'Destina:
        '-Habilita o deshabilita tots els controls d'entrada de l'aplicació
        '   amb excepció dels del formulari de causa del disparament
        'Paràmetres d'entrada:
        '-activarDesactivar: True desactiva els controls. False els habilita.

        'El codi es compleix per activar o desactivar. 
        'Per evidenciar els dos casos apliquem el següent tractament condicional


        ArbreDevices.Enabled = Not activarDesactivar
        mnuFitxer.Enabled = Not activarDesactivar
        MnuEines.Enabled = Not activarDesactivar
        MnuEdit.Enabled = Not activarDesactivar
        ' Disabling always reaches MnuComm, but it is re-enabled only when MirallMnuComm is True.
        If MirallMnuComm = True Or activarDesactivar = True Then MnuComm.Enabled = Not activarDesactivar
        MnuAjuda.Enabled = Not activarDesactivar
        ToolBarDev.Enabled = Not activarDesactivar
        ToolBarGen.Enabled = Not activarDesactivar

    End Sub

    Public Sub preparaBusqueda(ByVal activarDesactivar As Boolean)
        'Destina:
        '-Configura el procés de cerca, en iniciar-lo i acaba-lo

        'Paràmetres d'entrada
        '-activarDesactivar: True inicia la cerca. False la finalitza


        ' True shows the search panel and resets the progress bar. False only hides the panel and
        ' clears the flag, leaving the bar value as it was.
        If activarDesactivar = True Then

            'Conversa de Coordenades Panel
            '-Es definiran Unitats del compilador: les del "Form", en aquest cas 210.
            '-Mirem quantes caben en la resolució de pantalla que tenim
            '-Definim amb quantes volem ocupar. Resultat Unitats 210 / Unitats pantalla
            ' Coordenades Panel Cerca Disp.
            '-Definim coordenades X,Y on volem situar el Panel de Cerca Disp

            ArbreDevices.Nodes.Clear()


            With PanelBusquedaAparells
                ' The position is given in fixed units and scaled by cteWidth and cteHeight to the
                ' current screen.
                .Location = New Point(CInt(416 * cteWidth), CInt(312 * cteHeight))
            End With

            ProgressBar.Minimum = 0
            ' One step per address, matching the single Increment per address in cercarAparells.
            ProgressBar.Maximum = CInt(vNDispositius)
            ProgressBar.Value = 0

            ' BtnStopSearch_MouseLeave reads this flag to put the wait cursor back only while a
            ' search runs.
            withinProgressBarProces = True

            PanelBusquedaAparells.Visible = True

            ' Cleared on entry so a stop request from an earlier search doesn't end this one.
            stopSearching = False

        Else

            withinProgressBarProces = False

            PanelBusquedaAparells.Visible = False
        End If

    End Sub


    Public Sub cercarAparells()
        'Destina:
        '-Cerca de dispositius. S'associa a la connexió per Comm

        'Localització de variables del procediment
        Const comptadorMaxim As Integer = 4

        Dim valRet As Integer
        Dim statusBarText As String
        Dim comptErrors As Integer
        Dim resultat As Integer
        Dim desverificat As Boolean

        'Codi

        'Si no es possible tancar totes les finestres (per tan necessari demanar a l'usuari que ho faci ell)
        If Not closeMdiWindows(2) Then
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        'Desabilitem Trossos del menu i altres

        desHabilitaControlsEntrada(True)

        'Display Barra de Progrés, inicialització a zero de la barra

        preparaBusqueda(True)
        ' Stays True until some address answers with code 0.
        desverificat = True

        NodeActiu = 0
        resultat = &HFF
        comptErrors = 0

        'Configuració del port de comunicació
        'el mètode s'ha d'utilitzar després d'assignar la propietat PortOpen a Flasa
        'i abans d'assignar-la a True.
        CanalCom.CommPort = CShort(PortNumber)
        ' 9600 baud, odd parity, 8 data bits, 1 stop bit.
        CanalCom.Settings = CStr(9600) + ",o,8,1"
        ' InputLen 1 makes each Input read return one character. RThreshold 1 raises OnComm for
        ' every received character, which is what CanalCom_OnComm expects.
        CanalCom.InputLen = 1S
        CanalCom.RThreshold = 1S
        CanalCom.InputMode = MSCommLib.InputModeConstants.comInputModeText
        CanalCom.ParityReplace = ""
        CanalCom.PortOpen = True

        ' Every address starts undecided, so a parity mode chosen in an earlier search doesn't
        ' carry over.
        While NodeActiu < CInt(vNDispositius)
            'Carreguem la matriu ctrlParitat de tipus de client, = indefinida
            ctrlParitat(NodeActiu) = typeCtrlParitat.perDecidir
            NodeActiu = NodeActiu + 1
        End While
        NodeActiu = 0
        intents = 0
        ' Valors restarts as a one-element array.
        ReDim Valors(0)

        While NodeActiu < CType(vNDispositius, Integer)
            ' Retries one address until it answers, returns a code that exits, or intents reaches
            ' comptadorMaxim (4). Each address starts its own count.
            intents = 0
            While intents < comptadorMaxim
                valRet = RecuperaDades(True)
                Select Case valRet
                    Case 0
                        'Contacte correcte verificat
                        Exit While
                    Case 1
                        'Error de check Frame Generic
                    Case 2
                        'No s'ha rebut cap resposta
                        'Canviem el tipus de verificació a verificació per posició de dada
                        Select Case ctrlParitat(NodeActiu)
                            Case typeCtrlParitat.perDecidir
                                'S'ha iniciat la verificació per posició
                                ctrlParitat(NodeActiu) = typeCtrlParitat.segonsDadaAddr
                            Case typeCtrlParitat.segonsDadaAddr
                                'Error de paritat. Sortida sense activar variables
                                Exit While
                            Case typeCtrlParitat.fixeOdd
                                'Error de paritat. Sortida sense activar variables
                                Exit While
                        End Select
                    Case 3, 4, 5, 6
                    Case 9
                        ' Exit While here leaves only the retry loop. The Case 9 below then ends
                        ' the whole scan.
                        Exit While
                End Select
            End While
            Select Case valRet
                Case 0
                    'Sortida necessaria i dades de l'aparell 
                    desverificat = False
                    firstNInactTreeView = NodeActiu
                    lastNActTreeView = CInt(lastNodeAct())
                    ' Opens the unit's window with modelTmp and versioTmp as they stand after the
                    ' last RecuperaDades call for this address.
                    NouFormulari(1, modelTmp, versioTmp, "", False)
                    'Recuperem la darrera posició correcta de NodeActiu
                    resultat = NodeActiu
                Case 1, 5, 6
                    'Sortir amb alarma per dades no correctes
                    comptErrors += 1
                    ' statusBarText starts as Nothing, which VB concatenation treats as an empty
                    ' string. Each failed address adds one line with its number, model and
                    ' version.
                    statusBarText += NodeActiu.ToString + ": " + modelTmp + " - " + versioTmp + vbCrLf
                Case 9
                    ' Ends the scan at once, so NodeActiu and the progress bar are not advanced
                    ' for this address.
                    Exit While
                ' Codes 2, 3 and 4 and anything else not listed just pause before the next
                ' address.
                Case Else
                    Retard(1000)
            End Select

            NodeActiu = NodeActiu + 1

            'Muevo barra de Progreso
            ProgressBar.Increment(1)
            ' Lets queued window messages run between addresses, including the stop button click
            ' and the progress bar repaint.
            Application.DoEvents()


        End While

        'Inibició de la recepció de caràcters
        CanalCom.PortOpen = False

        'Recuperem la darrera posició correcta de NodeActiu
        If resultat <> 255 Then
            NodeActiu = resultat
        End If

        'Netegem label de comunicació
        StatusBar.Panels(0).Text = msg(2)

        'Habilitem Trossos del menu i altres
        desHabilitaControlsEntrada(False)

        'Anulem Display Barra de Progrés
        preparaBusqueda(False)
        Cursor = Cursors.Default

        'Si no s'ha aturat la cerca ...
        If stopSearching = False Then
            ' The summary appears only when no unit was verified. Once any unit answers, failures
            ' on other addresses are not reported.
            If desverificat = True Then
                If comptErrors <> 0 Then
                    ' msg(153) heads a single failure, msg(154) several.
                    If comptErrors = 1 Then
                        statusBarText = msg(153) + vbCrLf + vbCrLf + statusBarText
                    Else
                        statusBarText = msg(154) + vbCrLf + vbCrLf + statusBarText
                    End If
                    statusBarText += msg(141) + "1.6.1" + vbCrLf + vbCrLf + msg(138)
                Else
                    statusBarText = msg(101)
                End If
                MsgBox(statusBarText)
                intents = 0
            End If
        Else
            MsgBox(msg(126))
            stopSearching = False
            intents = 0
        End If

    End Sub


#End Region
#Region "Esdeveniments" 

    Private Sub Principal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub


    Private Sub mnuSortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSortir.Click

        ' Goes through Principal_Closing like any other close.
        Close()

    End Sub

    Private Sub mnuCercar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercar.Click

        cercarAparells()

    End Sub

    Private Sub TRetard_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TRetard.Tick

        ' One-shot: the timer stops itself and raises FinalTRetard for the code that waits on it.
        TRetard.Stop()
        FinalTRetard = True

    End Sub

    Private Sub TComm_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TComm.Tick

        ' One-shot: the timer stops itself and raises FinalTComm for the code that waits on it.
        TComm.Stop()
        FinalTComm = True

    End Sub

    Private Sub CanalCom_OnComm(ByVal sender As Object, ByVal e As System.EventArgs) Handles CanalCom.OnComm
        'Control d'aixecament de l'event Main Comm
        Dim valor As Char
        Dim evt As Integer
        Dim valors As Byte

        evt = CanalCom.CommEvent
        ' Events that arrive with nothing in the input buffer are ignored. With InputLen 1, each
        ' Input read takes one character.
        If CanalCom.InBufferCount <> 0 Then
            Select Case evt
                Case MSCommLib.OnCommConstants.comEvReceive
                    'CasoeventreceiveEntra el contenidor de dada en la memòria intermideria de la cua
                    valor = CType(CanalCom.Input, Char)
                    valors = CType(Microsoft.VisualBasic.Asc(valor), Byte)
                    ' Cua is a ring buffer written at Entrada. The index wraps only after passing
                    ' 4000, so it takes values 0 to 4000 and Cua needs at least 4001 elements.
                    Cua(Entrada) = valors
                    Entrada = Entrada + 1
                    If Entrada > 4000 Then
                        Entrada = 0
                    End If
                Case MSCommLib.CommEventConstants.comEventRxParity
                    'Error de paritat: amb verificació per adreça la dada es llegeix igualment
                    If ctrlParitat(NodeActiu) = typeCtrlParitat.segonsDadaAddr Then
                        valor = CType(CanalCom.Input, Char)
                        valors = CType(Microsoft.VisualBasic.Asc(valor), Byte)
                        Cua(Entrada) = valors
                        Entrada = Entrada + 1
                        If Entrada > 4000 Then
                            Entrada = 0
                        End If
                    End If
            End Select
        End If

    End Sub

    Private Sub MnuOpcions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOpcions.Click

        Opcions(0)

    End Sub

    Private Sub MnuAjudaAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAjudaAjuda.Click

        General.ajuda()

    End Sub

    Private Sub MnuReferentA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReferentA.Click

        General.about()

    End Sub



    ''' <summary>
    ''' Click and AfterSelect both restart TmrTreeView, so a click and the selection it causes are
    ''' handled together in one tick. Whichever handler runs last sets the interval.
    ''' </summary>
    Private Sub TreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArbreDevices.Click

        TreeViewClick = True
        TmrTreeView.Interval = 10
        TmrTreeView.Start()

    End Sub
    Private Sub TreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ArbreDevices.AfterSelect

        lastSelectedTreeNode = Inici.fPrincipal.ArbreDevices.SelectedNode.Index
        TreeViewSelect = True
        TmrTreeView.Interval = 100
        TmrTreeView.Start()

    End Sub

    Private Sub TmrTreeView_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrTreeView.Tick

        Dim nbrNodes As Integer

        ' During a search the timer keeps running and acts once the search has ended, so a node
        ' added by the search does not move NodeActiu.
        If withinProgressBarProces Then Exit Sub
        TmrTreeView.Stop()
        nbrNodes = ArbreDevices.GetNodeCount(False)

        ' An empty tree leaves both flags as they were.
        If nbrNodes = 0 Then
            Exit Sub
        End If

        Try
            ' With no node selected, SelectedNode is Nothing and the read throws, which lands in
            ' the Catch.
            indexTreeView = ArbreDevices.SelectedNode.Index
        Catch
            'Sense node seleccionat es restableixen els indicadors i se surt
            TreeViewClick = False
            TreeViewSelect = False
            Exit Sub
        End Try

        'Averiguo el número de dispositiu a partir del primer (és la unitat) caràcter del text de l'arbre
        NodeActiu = CType(ArbreDevices.Nodes(indexTreeView).Text.Substring(0, 2), Integer) - 1
        ' A form is added only when both a click and a selection change happened. A keyboard
        ' selection alone only refreshes the current unit.
        If TreeViewClick = True And TreeViewSelect = True Then
            addFormulari()
        End If

        CtrlIconesConexio(NodeActiu, False)


        'Fem la posada al dia de les variables convertides a integer
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)
        'Comprobació del número de reles de las dispositius
        NumReles(NodeActiu) = CType(Model(NodeActiu).Substring(4, 1), Integer)
        fromLoad = False
        openTreeViewNode()
        TreeViewClick = False
        TreeViewSelect = False

    End Sub

    Private Sub ToolBarGen_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarGen.ButtonClick

        '-Configura el desplegable de la barra d'opcions generals del requadre 
        'd'idioma en iniciar l'aplicació
        '-Controla però les seves accions d'acord amb la selecció que se n'hagi fet

        '-Cal posar al dia si es varia la posició del botons de la barra (2/02/07)
        '-locals, generals, idioma, versió, finestres

        Dim posTool As Integer

        posTool = ToolBarGen.Buttons.IndexOf(e.Button)

        ' Cases are button positions in ToolBarGen, so moving or adding a button shifts them.
        Select Case posTool
            'Opcions Generals

            Case 0   'Sortir
                ' Close goes through Principal_Closing, so the exit dialog can still cancel it.
                Close()
            Case 2    'Cercar
                ' Lets go of the mouse, so the stop button can be clicked during the search.
                ToolBarGen.Capture = False
                cercarAparells()
            Case 5 To 22 'Nou Dispositiu esquemàtic
                ' posTool itself is passed on. The Nou and Obrir menu handlers pass the same
                ' numbers (5 for SNI, 7 for SVA, ...), so menu and toolbar reach NouDispositiu
                ' with one set of codes.
                General.NouDispositiu(2, posTool)
            Case 24    'Opcions
                General.Opcions(0)

            Case 25   'Ajuda
                General.ajuda()

        End Select

    End Sub

    Private Sub TmrCheckBox_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrCheckBox.Tick

        ' Clears the three partial-change flags together, once per start of the timer.
        changingPartialValueR1 = False
        changingPartialValueR2 = False
        changingPartialValueR3 = False
        TmrCheckBox.Stop()

    End Sub

    Private Sub SaveFileDialog_FileOK(ByVal senser As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog.FileOk

        ' Cleared first so a cancelled confirmation leaves Nothing rather than the previous name.
        sFileName = Nothing

        If Not e.Cancel Then
            sFileName = SaveFileDialog.FileName
        End If
    End Sub


    Private Sub ToolBarDev_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarDev.ButtonClick

        Dim posTool As Integer
        Dim fitxer As String
        Dim model As String

        posTool = ToolBarDev.Buttons.IndexOf(e.Button)

        ' Cases are button positions in ToolBarDev. Unlisted positions do nothing.
        Select Case posTool
            'Si la opció és 1 o 2 la cridada es fa amb dos paràmetres
            'En qualsevol de la resta de casos en serà un.
            'Opcions de dispositiu
            Case 0       'Carregar    'Desplegable
                ' TipusDevice(NodeActiu) picks the per-model form array. A model not listed here
                ' does nothing.
                model = TipusDevice(NodeActiu)
                Select Case model
                    Case = "SNI"
                        recuperarFitxer("SNI", Inici.fSNI(NodeActiu).LblModel.Text)
                    Case = "SVA"
                        recuperarFitxer("SVA", Inici.fSVA(NodeActiu).LblModel.Text)
                    Case = "SVC"
                        recuperarFitxer("SVC", Inici.fSVC(NodeActiu).LblModel.Text)
                    Case = "SVO"
                        recuperarFitxer("SVO", Inici.fSVO(NodeActiu).LblModel.Text)
                    Case = "SVP"
                        recuperarFitxer("SVP", Inici.fSVP(NodeActiu).LblModel.Text)
                    Case = "SVH"
                        recuperarFitxer("SVH", Inici.fSVH(NodeActiu).LblModel.Text)
                    Case = "SVI"
                        recuperarFitxer("SVI", Inici.fSVI(NodeActiu).LblModel.Text)
                    Case = "SAA"
                        recuperarFitxer("SAA", Inici.fSAA(NodeActiu).LblModel.Text)
                    Case = "SAB"
                        recuperarFitxer("SAB", Inici.fSAB(NodeActiu).LblModel.Text)
                    Case = "SAC"
                        recuperarFitxer("SAC", Inici.fSAC(NodeActiu).LblModel.Text)
                    Case = "SAD"
                        recuperarFitxer("SAD", Inici.fSAD(NodeActiu).LblModel.Text)
                    Case = "SAJ"
                        recuperarFitxer("SAJ", Inici.fSAJ(NodeActiu).LblModel.Text)
                    Case = "SHA"
                        recuperarFitxer("SHA", Inici.fSHA(NodeActiu).LblModel.Text)
                    Case = "SHG"
                        recuperarFitxer("SHG", Inici.fSHG(NodeActiu).LblModel.Text)
                End Select
            Case 1, 2    'Desar, Desar Com ...
                If posTool = 2 Then
                    ' Save As passes Nothing to saveSpecificFile; Save passes the form's current
                    ' FileName.
                    fitxer = Nothing
                End If
                model = TipusDevice(NodeActiu)
                'Booleana per controlar el mecanisme de posada al dia del nom 'filename' únicament a la gàcio
                Select Case model
                    Case = "SNI"
                        If posTool = 1 Then
                            fitxer = Inici.fSNI(NodeActiu).FileName
                        End If
                        Inici.fSNI(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVA"
                        If posTool = 1 Then
                            fitxer = Inici.fSVA(NodeActiu).FileName
                        End If
                        Inici.fSVA(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVC"
                        If posTool = 1 Then
                            fitxer = Inici.fSVC(NodeActiu).FileName
                        End If
                        Inici.fSVC(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVO"
                        If posTool = 1 Then
                            fitxer = Inici.fSVO(NodeActiu).FileName
                        End If
                        Inici.fSVO(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVP"
                        If posTool = 1 Then
                            fitxer = Inici.fSVP(NodeActiu).FileName
                        End If
                        Inici.fSVP(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVH"
                        If posTool = 1 Then
                            fitxer = Inici.fSVH(NodeActiu).FileName
                        End If
                        Inici.fSVH(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SVI"
                        If posTool = 1 Then
                            fitxer = Inici.fSVI(NodeActiu).FileName
                        End If
                        Inici.fSVI(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SAA"
                        If posTool = 1 Then
                            fitxer = Inici.fSAA(NodeActiu).FileName
                        End If
                        Inici.fSAA(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SAB"
                        If posTool = 1 Then
                            fitxer = Inici.fSAB(NodeActiu).FileName
                        End If
                        Inici.fSAB(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SAC"
                        If posTool = 1 Then
                            fitxer = Inici.fSAC(NodeActiu).FileName
                        End If
                        Inici.fSAC(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SAD"
                        If posTool = 1 Then
                            fitxer = Inici.fSAD(NodeActiu).FileName
                        End If
                        Inici.fSAD(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SAJ"
                        If posTool = 1 Then
                            fitxer = Inici.fSAJ(NodeActiu).FileName
                        End If
                        Inici.fSAJ(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SHA"
                        If posTool = 1 Then
                            fitxer = Inici.fSHA(NodeActiu).FileName
                        End If
                        Inici.fSHA(NodeActiu).saveSpecificFile(fitxer)
                    Case = "SHG"
                        If posTool = 1 Then
                            fitxer = Inici.fSHG(NodeActiu).FileName
                        End If
                        Inici.fSHG(NodeActiu).saveSpecificFile(fitxer)
                End Select
            Case 4   'Tencar  'Desplegable
                model = TipusDevice(NodeActiu)
                Select Case model
                    Case = "SNI"
                        Inici.fSNI(NodeActiu).tanca()
                    Case = "SVA"
                        Inici.fSVA(NodeActiu).tanca()
                    Case = "SVC"
                        Inici.fSVC(NodeActiu).tanca()
                    Case = "SVO"
                        Inici.fSVO(NodeActiu).tanca()
                    Case = "SVP"
                        Inici.fSVP(NodeActiu).tanca()
                    Case = "SVH"
                        Inici.fSVH(NodeActiu).tanca()
                    Case = "SVI"
                        Inici.fSVI(NodeActiu).tanca()
                    Case = "SAA"
                        Inici.fSAA(NodeActiu).tanca()
                    Case = "SAB"
                        Inici.fSAB(NodeActiu).tanca()
                    Case = "SAC"
                        Inici.fSAC(NodeActiu).tanca()
                    Case = "SAD"
                        Inici.fSAD(NodeActiu).tanca()
                    Case = "SAJ"
                        Inici.fSAJ(NodeActiu).tanca()
                    Case = "SHA"
                        Inici.fSHA(NodeActiu).tanca()
                    Case = "SHG"
                        Inici.fSHG(NodeActiu).tanca()
                End Select
            Case 6  'carrega de la taula    'Desplegable
                model = TipusDevice(NodeActiu)
                Select Case model
                    Case = "SNI"
                        Inici.fSNI(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVA"
                        Inici.fSVA(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVC"
                        Inici.fSVC(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVO"
                        Inici.fSVO(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVP"
                        Inici.fSVP(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVH"
                        Inici.fSVH(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SVI"
                        Inici.fSVI(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SAA"
                        Inici.fSAA(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SAB"
                        Inici.fSAB(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SAC"
                        Inici.fSAC(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SAD"
                        Inici.fSAD(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SAJ"
                        Inici.fSAJ(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SHA"
                        Inici.fSHA(NodeActiu).RecuperaDadesFromDevice(True)
                    Case = "SHG"
                        Inici.fSHG(NodeActiu).RecuperaDadesFromDevice(True)
                End Select

            Case 7  'carrega a la taula   'Desplegable
                model = TipusDevice(NodeActiu)
                Select Case model
                    Case = "SNI"
                        Inici.fSNI(NodeActiu).sendDadesToDevice()
                    Case = "SVA"
                        Inici.fSVA(NodeActiu).sendDadesToDevice()
                    Case = "SVC"
                        Inici.fSVC(NodeActiu).sendDadesToDevice()
                    Case = "SVO"
                        Inici.fSVO(NodeActiu).sendDadesToDevice()
                    Case = "SVP"
                        Inici.fSVP(NodeActiu).sendDadesToDevice()
                    Case = "SVH"
                        Inici.fSVH(NodeActiu).sendDadesToDevice()
                    Case = "SVI"
                        Inici.fSVI(NodeActiu).sendDadesToDevice()
                    Case = "SAA"
                        Inici.fSAA(NodeActiu).sendDadesToDevice()
                    Case = "SAB"
                        Inici.fSAB(NodeActiu).sendDadesToDevice()
                    Case = "SAC"
                        Inici.fSAC(NodeActiu).sendDadesToDevice()
                    Case = "SAD"
                        Inici.fSAD(NodeActiu).sendDadesToDevice()
                    Case = "SAJ"
                        Inici.fSAJ(NodeActiu).sendDadesToDevice()
                    Case = "SHA"
                        Inici.fSHA(NodeActiu).sendDadesToDevice()
                    Case = "SHG"
                        Inici.fSHG(NodeActiu).sendDadesToDevice()
                End Select
            Case 9    'Log
                model = TipusDevice(NodeActiu)
                Select Case model
                    Case = "SNI"
                        ' Clearing the selection first means the next line always changes
                        ' SelectedIndex. The tab control's change handling then runs even if the
                        ' log tab was already shown.
                        Inici.fSNI(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSNI(NodeActiu).TabControl.SelectedTab = Inici.fSNI(NodeActiu).TPLog
                    Case = "SVA"
                        Inici.fSVA(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVA(NodeActiu).TabControl.SelectedTab = Inici.fSVA(NodeActiu).TPLog
                    Case = "SVC"
                        Inici.fSVC(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVC(NodeActiu).TabControl.SelectedTab = Inici.fSVC(NodeActiu).TPLog
                    Case = "SVO"
                        Inici.fSVO(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVO(NodeActiu).TabControl.SelectedTab = Inici.fSVO(NodeActiu).TPLog
                    Case = "SVP"
                        Inici.fSVP(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVP(NodeActiu).TabControl.SelectedTab = Inici.fSVP(NodeActiu).TPLog
                    Case = "SVH"
                        Inici.fSVH(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVH(NodeActiu).TabControl.SelectedTab = Inici.fSVH(NodeActiu).TPLog
                    Case = "SVI"
                        Inici.fSVI(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSVI(NodeActiu).TabControl.SelectedTab = Inici.fSVI(NodeActiu).TPLog
                    Case = "SAA"
                        Inici.fSAA(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSAA(NodeActiu).TabControl.SelectedTab = Inici.fSAA(NodeActiu).TPLog
                    Case = "SAB"
                        Inici.fSAB(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSAB(NodeActiu).TabControl.SelectedTab = Inici.fSAB(NodeActiu).TPLog
                    Case = "SAC"
                        Inici.fSAC(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSAC(NodeActiu).TabControl.SelectedTab = Inici.fSAC(NodeActiu).TPLog
                    Case = "SAD"
                        Inici.fSAD(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSAD(NodeActiu).TabControl.SelectedTab = Inici.fSAD(NodeActiu).TPLog
                    Case = "SAJ"
                        Inici.fSAJ(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSAJ(NodeActiu).TabControl.SelectedTab = Inici.fSAJ(NodeActiu).TPLog
                    Case = "SHA"
                        Inici.fSHA(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSHA(NodeActiu).TabControl.SelectedTab = Inici.fSHA(NodeActiu).TPLog
                    Case = "SHG"
                        Inici.fSHG(NodeActiu).TabControl.SelectedIndex = -1
                        Inici.fSHG(NodeActiu).TabControl.SelectedTab = Inici.fSHG(NodeActiu).TPLog
                End Select
            Case Is = 11
                entraEnEdicioGeneral()
            Case Is = 13
                surtDeEdicioGeneral(True)
            Case Is = 14
                surtDeEdicioGeneral(False)
        End Select

    End Sub

    Private Sub MnuNouSNI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSNI.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 5)

    End Sub

    Private Sub MnuNouSVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVA.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 7)

    End Sub

    Private Sub MnuNouSVH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVH.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 8)

    End Sub

    Private Sub MnuNouSVC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVC.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 9)

    End Sub

    Private Sub MnuNouSVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVI.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 10)

    End Sub

    Private Sub MnuNouSVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVO.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 12)

    End Sub

    Private Sub MnuNouSVP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSVP.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 13)

    End Sub

    Private Sub MnuNouSAA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSAA.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 15)

    End Sub

    Private Sub MnuNouSAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSAC.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 17)

    End Sub

    Private Sub MnuNouSAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSAB.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 16)

    End Sub

    Private Sub MnuNouSAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSAD.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 18)

    End Sub

    Private Sub MnuNouSAJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNouSAJ.Click

        'Opció 0 del Case Select
        General.NouDispositiu(0, 19)

    End Sub

    Private Sub MnuObrirSNI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSNI.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 5)

    End Sub

    Private Sub MnuObrirSVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVA.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 7)

    End Sub

    Private Sub MnuObrirSVH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVH.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 8)

    End Sub

    Private Sub MnuObrirSVC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVC.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 9)

    End Sub

    Private Sub MnuObrirSVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVI.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 10)

    End Sub

    Private Sub MnuObrirSVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVO.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 12)

    End Sub

    Private Sub MnuObrirSVP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSVP.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 13)

    End Sub

    Private Sub MnuObrirSAA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSAA.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 15)

    End Sub

    Private Sub MnuObrirSAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSAC.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 17)

    End Sub

    Private Sub MnuObrirSAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSAB.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 16)

    End Sub

    Private Sub MnuObrirSAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSAD.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 18)

    End Sub

    Private Sub MnuObrirSAJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObrirSAJ.Click

        'Opció 1 del Case Select
        General.NouDispositiu(1, 19)

    End Sub

    Private Sub Principal_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Inici.fSortir = New Sortir()
        Inici.fSortir.ShowDialog()

        ' fiAplicacio is read after the modal Sortir dialog returns. False cancels the close and
        ' leaves every window open.
        If fiAplicacio = False Then
            e.Cancel = True
            Exit Sub
        Else
            '1 = precondició cas de tancar
            'disparada per un event
            If Not closeMdiWindows(3) Then e.Cancel = True

        End If

    End Sub


    Private Sub BtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTest.Click

    End Sub

    Private Sub TimerInici_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerInici.Tick



        ' Runs once, after the form has started. The messages appear only when Inicialitzacio left
        ' procesInici at 2 or more.
        TimerInici.Stop()
        Inici.Inicialitzacio()
        If procesInici >= 2 Then
            If configFileExists = False Then
                ' With no configuration file, the options dialog opens in mode 2.
                Opcions(2)
            End If

            If alarmOffline = True Then
                MsgBox(msg(127))
            End If

            If alarmPort = True Then
                MsgBox(msg(131) + CType(idxComm, String) + vbCrLf + msg(132))
            End If
        End If

    End Sub

    Private Sub BtnStopSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStopSearch.Click

        stopSearching = True

    End Sub

    Private Sub BtnStopSearch_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStopSearch.MouseEnter

        ' Over the stop button the normal cursor shows, so the button reads as clickable during a
        ' search.
        Cursor = Cursors.Default

    End Sub

    Private Sub BtnStopSearch_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStopSearch.MouseLeave


        If withinProgressBarProces = True Then
            Cursor = Cursors.WaitCursor
        End If

    End Sub


    Private Sub BtnSalirAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalirAbout.Click

        Inici.fPrincipal.PanelPresentacio.Visible = False
        ' Hides the presentation panel and gives the input controls back.
        Inici.fPrincipal.desHabilitaControlsEntrada(False)

    End Sub


    Private Sub TmrChkData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrChkData.Tick

        TmrChkData.Stop()

    End Sub

    Private Sub TmrTestChkData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrTestChkData.Tick

        TmrTestChkData.Stop()

    End Sub

    'Timer que controla el mecansime de pooling entre entre dispositius

    Private Sub TmrPool_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrPool.Tick

        'Destina:
        '-Control dels clicks per canviar l'aspecte
        'de les pestanyes del formulari de log i comandament


        Dim model As String

        ' TmrPool is one-shot: it stops on every tick and is restarted below only while
        ' modePooling is True.
        TmrPool.Stop()

        'Deshabilitem el menú local del formulari 
        'per evitar el lliscament d'un formulari a un altre

        model = TipusDevice(NodeActiu)
        Select Case model
            Case = "SNI"
                Inici.fSNI(NodeActiu).deshabilitaMenuLocal()
                Inici.fSNI(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSNI(NodeActiu).controlMenusDev()
                End If
            Case = "SVA"
                Inici.fSVA(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVA(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVA(NodeActiu).controlMenusDev()
                End If
            Case = "SVC"
                Inici.fSVC(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVC(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVC(NodeActiu).controlMenusDev()
                End If
            Case = "SVO"
                Inici.fSVO(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVO(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVO(NodeActiu).controlMenusDev()
                End If
            Case = "SVP"
                Inici.fSVP(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVP(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVP(NodeActiu).controlMenusDev()
                End If
            Case = "SVI"
                Inici.fSVI(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVI(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVI(NodeActiu).controlMenusDev()
                End If
            Case = "SVH"
                Inici.fSVH(NodeActiu).deshabilitaMenuLocal()
                Inici.fSVH(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSVH(NodeActiu).controlMenusDev()
                End If
            Case = "SAA"
                Inici.fSAA(NodeActiu).deshabilitaMenuLocal()
                Inici.fSAA(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSAA(NodeActiu).controlMenusDev()
                End If
            Case = "SAB"
                Inici.fSAB(NodeActiu).deshabilitaMenuLocal()
                Inici.fSAB(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSAB(NodeActiu).controlMenusDev()
                End If
            Case = "SAC"
                Inici.fSAC(NodeActiu).deshabilitaMenuLocal()
                Inici.fSAC(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSAC(NodeActiu).controlMenusDev()
                End If
            Case = "SAD"
                Inici.fSAD(NodeActiu).deshabilitaMenuLocal()
                Inici.fSAD(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSAD(NodeActiu).controlMenusDev()
                End If
            Case = "SAJ"
                Inici.fSAJ(NodeActiu).deshabilitaMenuLocal()
                Inici.fSAJ(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSAJ(NodeActiu).controlMenusDev()
                End If
            Case = "SHA"
                Inici.fSHA(NodeActiu).deshabilitaMenuLocal()
                Inici.fSHA(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSHA(NodeActiu).controlMenusDev()
                End If
            Case = "SHG"
                Inici.fSHG(NodeActiu).deshabilitaMenuLocal()
                Inici.fSHG(NodeActiu).log()
                If Not modePooling Then
                    'Si es para el Polling, es reestableix estat del formulari
                    'i Toolbar
                    Inici.fSHG(NodeActiu).controlMenusDev()
                End If
        End Select

        ' After a repeat request the next tick comes in 10 ms, then every 50 ms while repetirTrama
        ' stays set. With neither flag set, the previous interval is kept.
        If modePooling = True Then
            If repetirTrama = True Then
                TmrPool.Interval = 50
            Else
                If peticioRepetirTrama = True Then
                    repetirTrama = True
                    TmrPool.Interval = 10
                End If
            End If

            TmrPool.Start()
        Else
            'si es para el Polling, es reestableix estat del formulari
            'i Toolbar
            selConfiguracioLogging(False)
            ' Polling has stopped: the logging selection, the input controls and the device
            ' toolbar are restored in this order.
            Inici.fPrincipal.desHabilitaControlsEntrada(False)
            controlBarraEinesDev()

        End If
    End Sub

    'timer que controla el (BlinkLog) canvi d'aspecte de la pestanya del formulari
    'de log i comandament

    Private Sub TmrBlinkPool_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrBlinkPool.Tick

        'Destina:
        'Control dels clicks per canviar l'aspecte
        'de les pestanyes del formulari de log i comandament


        Dim model As String


        ' Also one-shot. Each tick toggles the markers once; the tick after polling stops strips
        ' them and does not restart the timer.
        TmrBlinkPool.Stop()

        model = TipusDevice(NodeActiu)

        Select Case model
            Case = "SNI"
                canviantTextLog(Inici.fSNI(NodeActiu).TPLog.Text, modePooling)
            Case = "SVA"
                canviantTextLog(Inici.fSVA(NodeActiu).TPLog.Text, modePooling)
            Case = "SVC"
                canviantTextLog(Inici.fSVC(NodeActiu).TPLog.Text, modePooling)
            Case = "SVO"
                canviantTextLog(Inici.fSVO(NodeActiu).TPLog.Text, modePooling)
            Case = "SVP"
                canviantTextLog(Inici.fSVP(NodeActiu).TPLog.Text, modePooling)
            Case = "SVI"
                canviantTextLog(Inici.fSVI(NodeActiu).TPLog.Text, modePooling)
            Case = "SVH"
                canviantTextLog(Inici.fSVH(NodeActiu).TPLog.Text, modePooling)
            Case = "SAA"
                canviantTextLog(Inici.fSAA(NodeActiu).TPLog.Text, modePooling)
            Case = "SAB"
                canviantTextLog(Inici.fSAB(NodeActiu).TPLog.Text, modePooling)
            Case = "SAC"
                canviantTextLog(Inici.fSAC(NodeActiu).TPLog.Text, modePooling)
            Case = "SAD"
                canviantTextLog(Inici.fSAD(NodeActiu).TPLog.Text, modePooling)
            Case = "SAJ"
                canviantTextLog(Inici.fSAJ(NodeActiu).TPLog.Text, modePooling)
            Case = "SHA"
                canviantTextLog(Inici.fSHA(NodeActiu).TPLog.Text, modePooling)
            Case = "SHG"
                canviantTextLog(Inici.fSHG(NodeActiu).TPLog.Text, modePooling)
        End Select

        If modePooling = True Then
            TmrBlinkPool.Start()
        End If

    End Sub

#End Region


End Class
