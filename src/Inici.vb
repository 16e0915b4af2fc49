' Starts the program and runs its start-up sequence. Main sets up the main form, builds the config
' and log folders from the executable's location, and reads config.dgt into the shared settings,
' using defaults if the file cannot be opened. It then starts TimerInici and shows the main form
' modally. Inicialitzacio moves through steps kept in procesInici. Each unfinished step restarts
' TimerInici before returning, and step 1 tests one COM port per call. After port 60 it settles
' the port and mode, resets the per-node arrays and enables the menus.
Imports System.Globalization

Module Inici
    Public fPrincipal As New Principal
    Dim MyCulture As New CultureInfo("es")
    Public fOpcions As FormOpcions
    Public fNewOpen As FormNewOpen
    Public fED As ShowErrorsEdicio
    Public fAvis As AvisIncompatibilitat
    Public fCALSVC As calSVC
    Public fCALSVA As calSVA
    Public fProvaCtrlSize As provaCtrlSize
    Public fSortir As Sortir
    ''' <summary>
    ''' Each device-form array has upper bound 31, so it has 32 slots, indices 0 to 31.
    ''' </summary>
    Public fSNI(31) As SNI
    Public fSVA(31) As SVA
    Public fSVC(31) As SVC
    Public fSVP(31) As SVP
    Public fSVO(31) As SVO
    Public fSVI(31) As SVI
    Public fSVH(31) As SVH
    Public fSAA(31) As SAA
    Public fSAB(31) As SAB
    Public fSAC(31) As SAC
    Public fSAD(31) As SAD
    Public fSAJ(31) As SAJ
    Public fSHA(31) As SHA
    Public fSHG(31) As SHG

    ''' <summary>
    ''' Every TEST_ flag is a False constant, so code guarded by them does not run unless a flag is
    ''' changed and the program rebuilt.
    ''' </summary>
    Public Const TEST_V_FABRICA As Boolean = False
    Public Const TEST_BUSQUEDA_APARELLS As Boolean = False
    Public Const TEST_TBS As Boolean = False
    Public Const TEST_SVI As Boolean = False
    Public Const TEST_CALSVI As Boolean = False
    Public Const TEST_CLIN_SAJ As Boolean = False
    Public Const TEST_PB_FRANJAINF As Boolean = False
    Public Const TEST_COMM As Boolean = False
    Public Const TEST_RECUPERADADES As Boolean = False
    Public Const TEST_CHKRECUPERADADES As Boolean = False
    Public Const TEST_ENVIADADES As Boolean = False
    Public Const TEST_CHKENVIADADES As Boolean = False
    Public Const TEST_ADRR_MAG_UNITS As Boolean = False
    Public Const TEST_CTEENG As Boolean = False
    Public Const TEST_COMM_APARELL_CEC As Boolean = False
    Public Const TEST_COMM1 As Boolean = False
    Public Const TEST_CAPTURA_DADES As Boolean = False
    Public Const TEST_INDEX_FORMS As Boolean = False
    Public Const TEST_FNEWOPENVARS As Boolean = False
    Public Const TEST_FSALVAT As Boolean = False
    Public Const TEST_LOCATION As Boolean = False
    Public Const TEST_NODEACTIU As Boolean = False
    Public Const TEST_NITER_TICK As Boolean = False

    'Função de Inicialização do aplicativo
    Public Sub Main()
        Dim linia As String
        Dim idx As Int16
        Dim j As Integer
        ' idx is the 1-based line number in config.dgt: 1 language, 2 port, 3 mode, 4 RS485 count,
        ' 5–18 config paths, 19–32 log paths.
        idx = 1

        fPrincipal.TBVersioAplicacio.Text = "fenviRio 1.6.1"

        '1+CODI PER CONTROL S'IZE '1++'PER AMPLIAR LA PANTALLA'2++'DEL PROGRAMA A TAMANY FULL SCREEN'
        iniciaCtrlSize()
        fPrincipal.WindowState = FormWindowState.Maximized
        adaptaSizeScreenForm(fPrincipal, True)

        fPrincipal.PB_franjaInf.Visible = False

        ' Entry controls stay disabled until the end of Inicialitzacio step 1 calls
        ' desHabilitaControlsEntrada(False).
        fPrincipal.desHabilitaControlsEntrada(True)

        'CODI PER OBTENIR LA RUTA DE L'ARXIU DE CONFIGURACIÓ
        ruta = Application.ExecutablePath

        ' Strips the executable name, then its folder, so config and log sit beside the program's
        ' folder: "C:\App\bin\fenviRio.exe" gives "C:\App\bin", then "C:\App\", then
        ' "C:\App\config\".
        j = InStrRev(ruta, IO.Path.DirectorySeparatorChar)
        ruta = Left(ruta, j - 1)

        j = InStrRev(ruta, IO.Path.DirectorySeparatorChar)
        ' Left(ruta, j) keeps the trailing separator, so "config\" and "log\" can be appended
        ' directly.
        ruta = Left(ruta, j)
        pathConfig = ruta + "config\"
        pathLog = ruta + "log\"

        Try
            ' This Try never sets configFileExists to True. The reading block below runs only if
            ' it already holds True, and it uses and closes the same file number 1.
            FileOpen(1, pathConfig + "config.dgt", OpenMode.Input)

        Catch ex As Exception
            'cas que no hi ha l'arxiu de configuració.
            Idioma = "ESPAÑOL"
            PortCom = "1"
            vMFuncionament = "MF_PROGRAMACIO"
            vNDispositius = "1"
            vNDispRS485 = "1"

            'Assignem inicialització per defecte a les rutes
            userConfigPath(0) = pathConfig + "SNI\"
            userConfigPath(1) = pathConfig + "SVA\"
            userConfigPath(2) = pathConfig + "SVH\"
            userConfigPath(3) = pathConfig + "SVC\"
            userConfigPath(4) = pathConfig + "SVI\"
            userConfigPath(5) = pathConfig + "SVO\"
            userConfigPath(6) = pathConfig + "SVP\"
            userConfigPath(7) = pathConfig + "SAA\"
            userConfigPath(8) = pathConfig + "SAB\"
            userConfigPath(9) = pathConfig + "SAC\"
            userConfigPath(10) = pathConfig + "SAD\"
            userConfigPath(11) = pathConfig + "SAJ\"
            userConfigPath(12) = pathConfig + "SHA\"
            userConfigPath(13) = pathConfig + "SHG\"

            'Inicialització per defecte de les rutes de log
            userLogPath(0) = pathLog + "SNI\"
            userLogPath(1) = pathLog + "SVA\"
            userLogPath(2) = pathLog + "SVH\"
            userLogPath(3) = pathLog + "SVC\"
            userLogPath(4) = pathLog + "SVI\"
            userLogPath(5) = pathLog + "SVO\"
            userLogPath(6) = pathLog + "SVP\"
            userLogPath(7) = pathLog + "SAA\"
            userLogPath(8) = pathLog + "SAB\"
            userLogPath(9) = pathLog + "SAC\"
            userLogPath(10) = pathLog + "SAD\"
            userLogPath(11) = pathLog + "SAJ\"
            userLogPath(12) = pathLog + "SHA\"
            userLogPath(13) = pathLog + "SHG\"

            configFileExists = False

        End Try

        If configFileExists = True Then

            While Not EOF(1)
                Input(1, linia)
                If idx = 1 Then Idioma = linia
                If idx = 2 Then PortCom = linia
                If idx = 3 Then vMFuncionament = linia
                If idx = 4 Then
                    vNDispRS485 = linia
                    If vMFuncionament = "MF_RS485" Then
                        vNDispositius = vNDispRS485
                    Else
                        vNDispositius = "1"
                    End If
                End If

                If idx > 4 And idx <= 18 Then
                    If linia.Length = 4 Then
                        userConfigPath(idx - 5) = pathConfig + linia
                    Else
                        userConfigPath(idx - 5) = linia
                    End If
                End If

                If idx > 18 And idx <= 32 Then
                    If linia.Length = 4 Then
                        userLogPath(idx - 19) = pathLog + linia
                    Else
                        userLogPath(idx - 19) = linia
                    End If
                End If

                idx = idx + 1
            End While

            FileClose(1)

        End If

        Idiomes.canviIdiomaFormulari("principal", Idioma, 0)

        ' The timer is started before ShowDialog blocks, so the start-up steps run while the modal
        ' form is open.
        fPrincipal.TimerInici.Interval = 10
        fPrincipal.TimerInici.Start()
        fPrincipal.ShowDialog()

    End Sub
    Public Sub Inicialitzacio()
        Dim idx As Int32

        ' Values other than 0 and 1 match no case, so calls after step 1 finishes do nothing.
        Select Case procesInici
            Case 0
                LoadLimitsVersio()
                LoadAdrecesTextUnitatsMagnituds()
                procesInici = procesInici + 1
                ' Port testing begins at 1 and runs through 60, one port per call.
                testCommInici = 1
                fPrincipal.TimerInici.Start()
            Case 1
                If testCommInici <= 60 Then
                    ' A result of 0 marks the port available. Only the first such port is kept in
                    ' idxComm; for example, if ports 3 and 5 answer, idxComm is 3.
                    If testComm(testCommInici.ToString, True) = 0 Then
                        availableComm(testCommInici) = True
                        AnyCommAvailable = True
                        If idxComm = 0 Then idxComm = testCommInici
                    End If
                    testCommInici = testCommInici + 1
                    ' Restarting the timer after each port spreads the scan over 60 calls.
                    fPrincipal.TimerInici.Start()
                Else
                    If AnyCommAvailable = True Then
                        ' If the configured port answered, it is opened with testComm(PortCom,
                        ' False). Otherwise PortCom falls back to the first port found and
                        ' alarmPort is raised; for example, "1" becomes "3".
                        If availableComm(CInt(PortCom)) = True Then
                            'trobat el port corresponent, o nomes el primer. S'inicialitza amb ell i no es demana obrir-lo ja que es inici
                            testComm(PortCom, False)
                        Else
                            PortCom = CStr(idxComm)
                            alarmPort = True
                        End If
                    Else
                        ' With no port at all, the program is forced offline, and alarmOffline is
                        ' raised only if the mode was not already offline.
                        If vMFuncionament <> "MF_OFFLINE" Then
                            vMFuncionament = "MF_OFFLINE"
                            alarmOffline = True
                        End If
                    End If
                    Call ConfigIdioma(False)
                    idx = 0
                    ' Node slots 0 through 30 are cleared: no device, not present, node number 32,
                    ' no version.
                    Do
                        fActiu(idx) = False
                        TipusDevice(idx) = "NO_DEVICE"
                        fPresent(idx) = 0
                        nNode(idx) = 32
                        versioDevice(idx) = Nothing
                        idx = idx + 1
                    Loop While idx <= 30
                    lastNActTreeView = 0
                    firstNInactTreeView = 0
                    fSeqInd = -1

                    fPrincipal.SaveFileDialog.Filter = "configuration files (*.dgt)|*.dgt|All files (*.*)|*.*"
                    fPrincipal.SaveFileDialog.FilterIndex = 1

                    fPrincipal.OpenFileDialog.Filter = "configuration files (*.dgt)|*.dgt|All files (*.*)|*.*"
                    fPrincipal.OpenFileDialog.FilterIndex = 1

                    Call textPanel1StatusBar()

                    ' Offline mode disables the Comm menu and toolbar button 2. MirallMnuComm
                    ' keeps a copy of the resulting enabled state.
                    If vMFuncionament = "MF_OFFLINE" Then
                        fPrincipal.MnuComm.Enabled = False
                        fPrincipal.ToolBarGen.Buttons(2).Enabled = False
                    Else
                        fPrincipal.MnuComm.Enabled = True
                        fPrincipal.ToolBarGen.Buttons(2).Enabled = True
                    End If
                    MirallMnuComm = fPrincipal.MnuComm.Enabled

                    Call controlBarraEinesDev(False, False)
                    fPrincipal.desHabilitaControlsEntrada(False)
                    fPrincipal.PanelPresentacio.Visible = False
                    ' procesInici becomes 2 and the timer is not restarted, which ends the
                    ' start-up sequence.
                    procesInici = procesInici + 1
                End If
        End Select
    End Sub
End Module
