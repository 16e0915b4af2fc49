''' <summary>
''' Holds one device configuration for the node NodeActiu and moves it between the shared array
''' Valors, the form's user controls, files and the device exchange routines. AplicaValors unpacks
''' Valors into fields and controls, splitting packed bytes into combo indexes and check boxes.
''' emplenaValors rebuilds Valors from the controls in the same order, so the two must always change
''' together. Sending, saving and entering edit mode each call emplenaValors first, and sending and
''' saving run VerificaNewDades before that. Per-node state lives in shared arrays indexed by
''' NodeActiu, such as fPresent, fSalvat, Model and NumReles, and NumReles decides how many of the
''' three UCMTRL/UCTRL pairs take part.
''' </summary>
Public Class SHA

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " declaracio variables globals "

    ''' <summary>
    ''' Two-byte value that AplicaValors builds from vV4mA_2 and vV4mA_1 through AgrupaHexValues and
    ''' hands to UC420.v4mA; it is filled only when es420 is True for the node.
    ''' </summary>
    Public vV4mA As String

    ''' <summary>
    ''' Raw bytes taken from Valors; the _2 byte is read first and is also passed first to
    ''' AgrupaHexValues.
    ''' </summary>
    Dim vV4mA_1 As Byte
    Dim vV4mA_2 As Byte

    ''' <summary>
    ''' Same as vV4mA, but taken from the next two Valors entries and given to UC420.v20mA.
    ''' </summary>
    Public vV20mA As String

    Dim vV20mA_1 As Byte
    Dim vV20mA_2 As Byte

    ''' <summary>
    ''' AplicaValors sets these to the inverse of bit 1 (detection) and bit 8 (repose) of
    ''' vConfigR1_1; they are kept as fields so the TPTimer handler can redraw the timing boxes
    ''' later without reading Valors again.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean

    Public vTempDetecR1 As String

    ''' <summary>
    ''' Byte pair read from Valors just after the AcReLlaç byte, _2 first, at the start of block 1's
    ''' 16-byte record.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte

    Public vTempReposR1 As String

    ''' <summary>
    ''' Second pair of block 1's record, read right after the vTempDetecR1 bytes.
    ''' </summary>
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte

    ''' <summary>
    ''' Threshold byte pairs of block 1; AplicaValors joins each pair into the string below it and
    ''' passes that string to UCMTRL1.UCParam1.
    ''' </summary>
    Dim vVMaxDetR1_2 As Byte
    Dim vVMaxDetR1_1 As Byte

    Dim vVMaxDetR1 As String

    Dim vVMaxRepR1_2 As Byte
    Dim vVMaxRepR1_1 As Byte

    Dim vVMaxRepR1 As String

    Dim vVMinDetR1_2 As Byte
    Dim vVMinDetR1_1 As Byte

    Dim vVMinDetR1 As String

    Dim vVMinRepR1_2 As Byte
    Dim vVMinRepR1_1 As Byte

    Dim vVMinRepR1 As String

    Public vTempPMR1 As String

    ''' <summary>
    ''' Last pair of block 1's record; the joined value is shown in UCTRL1.TBTA through
    ''' AdaptaValorsVisualitzacio with the factors 8192 and 16384.0.
    ''' </summary>
    Public vTempPMR1_2 As Byte
    Public vTempPMR1_1 As Byte

    ''' <summary>
    ''' Same layout as the R1 fields, filled only when NumReles for the node is above 1.
    ''' </summary>
    Public vDetRetardadaR2 As Boolean
    Public vRepRetardadaR2 As Boolean

    Public vTempDetecR2 As String

    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte

    Public vTempReposR2 As String

    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte

    Dim vVMaxDetR2_2 As Byte
    Dim vVMaxDetR2_1 As Byte

    Dim vVMaxDetR2 As String

    Dim vVMaxRepR2_2 As Byte
    Dim vVMaxRepR2_1 As Byte

    Dim vVMaxRepR2 As String

    Dim vVMinDetR2_2 As Byte
    Dim vVMinDetR2_1 As Byte

    Dim vVMinDetR2 As String

    Dim vVMinRepR2_2 As Byte
    Dim vVMinRepR2_1 As Byte

    Dim vVMinRepR2 As String

    Public vTempPMR2 As String

    Public vTempPMR2_2 As Byte
    Public vTempPMR2_1 As Byte


    ''' <summary>
    ''' Same layout again, filled only when NumReles for the node is above 2.
    ''' </summary>
    Public vDetRetardadaR3 As Boolean
    Public vRepRetardadaR3 As Boolean

    Public vTempDetecR3 As String

    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte

    Public vTempReposR3 As String

    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte

    Dim vVMaxDetR3_2 As Byte
    Dim vVMaxDetR3_1 As Byte

    Dim vVMaxDetR3 As String

    Dim vVMaxRepR3_2 As Byte
    Dim vVMaxRepR3_1 As Byte

    Dim vVMaxRepR3 As String

    Dim vVMinDetR3_2 As Byte
    Dim vVMinDetR3_1 As Byte

    Dim vVMinDetR3 As String

    Dim vVMinRepR3_2 As Byte
    Dim vVMinRepR3_1 As Byte

    Dim vVMinRepR3 As String

    Public vTempPMR3 As String

    Public vTempPMR3_2 As Byte
    Public vTempPMR3_1 As Byte

    
    '--CONSTANTS DE FICHA VE--
    Public Const MASC_MAX_RPM As Integer = 2
    ''' <summary>
    ''' -3 is Not 2 in two's complement, so And with it clears only bit 2, the same bit that config
    ''' byte 2 sets when CBMax is unchecked.
    ''' </summary>
    Public Const NOT_MASC_MAX_RPM As Integer = -3

    '--min rpm enable bit mask and inverse mask--
    Public Const MASC_MIN_RPM As Integer = 4
    ''' <summary>
    ''' -5 is Not 4, clearing only bit 4, the bit that config byte 2 sets when CBMin is unchecked.
    ''' </summary>
    Public Const NOT_MASC_MIN_RPM As Integer = -5

    '--temporizacio di bit masc-
    Public Const MASC_TA As Integer = 8

    '--longitud fixe de trames
    Public Const TSHA_TX As Integer = 500
#End Region

#Region " variables privades "

    ''' <summary>
    ''' Backing store for FileName; an empty or blank value means no file is attached.
    ''' </summary>
    Private sFileName As String
    ''' <summary>
    ''' Designer caption captured at load, so each title rebuild starts from it instead of adding a
    ''' second suffix to an earlier title.
    ''' </summary>
    Private originalName As String

#End Region

#Region "SHA_propietats"
    ''' <summary>
    ''' Setting the name also rebuilds the window title as originalName, a two-digit node number
    ''' counted from 1 with a colon, and then either msg(16) for a blank name or the file name
    ''' without its folder and its last four characters.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            Dim IndexForm As String
            Dim contentNom As String
            sFileName = Value

            '--mirem quin num de formulari es--
            IndexForm = CStr(NodeActiu + 1)
            ' Pads the number to two digits: NodeActiu 4 gives "05:", while NodeActiu 11 gives
            ' "12:".
            If NodeActiu + 1 < 10 Then
                IndexForm = "0" & IndexForm
            End If
            IndexForm = IndexForm & ":"
            ' Trim makes a whitespace-only name count as no file.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & IndexForm & msg(16)
            Else
                '--extreiem el Nom del fitxer--
                contentNom = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                'extreiem l extensio del nom del formulari--
                contentNom = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(contentNom) - 4)
                ' Example: "C:\dades\equip.sha" first gives "equip.sha" (length 9); the second Mid
                ' starts at the same place and takes 9 - 4 = 5 characters, "equip", so the title
                ' ends "05:equip". Both "\" and the platform separator count as folder breaks.
                Me.Text = originalName & " - " & IndexForm & contentNom
            End If
        End Set
    End Property
#End Region

#Region " metodes"

    ''' <summary>
    ''' True when block nRele has its CBMin or CBMax box checked; any nRele outside 1 to 3 gives
    ''' False. emplenaValors sets bit 1 of config byte 2 when this is False, and its value is passed
    ''' to TextesCaixesTempoRi.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        algunParamActiu = False

        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMin.Checked = True Or UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
        End Select
    End Function

    
    
    ''' <summary>
    ''' originalName must be read before FileName = "" rewrites Me.Text, otherwise the designer
    ''' caption would be lost.
    ''' </summary>
    Private Sub SHA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        originalName = Me.Text

        FileName = ""

        adaptaSizeScreenForm(Me, False)
        LoadInstancia()
        '--carreguem esquemes d imatges
        TabControl.ImageList = fPrincipal.TPagImageList
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' Runs before the form closes; any step that sets e.Cancel leaves both the form and its tree
    ''' node in place. The prompt for an unsaved log comes first and is separate from the prompt for
    ''' the configuration.
    ''' </summary>
    Private Sub SHA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim respSha As MsgBoxResult
        Dim nodeFormATancar As Integer

        ' Yes writes the log and goes on, No drops it, and Cancel stops the whole close.
        If UCLog.saved = False Then
            respSha = MsgBox(msg(149) + vbCrLf + msg(116), MsgBoxStyle.YesNoCancel, msg(114))
            If respSha = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf respSha = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If
        ' A saveAllFiles of 1 or 2 means a close-all has already chosen Yes or No for every form,
        ' so no question is asked here.
        If saveAllFiles = 1 Then    '--si anem a tancar-ho tot guardem tot sense preguntar--
            respSha = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            respSha = MsgBoxResult.No
        Else
            ' Asked only when the configuration is unsaved. Otherwise respSha still holds the
            ' answer to the log prompt, which the save step below ignores because it also requires
            ' fSalvat to be False.
            If fSalvat(NodeActiu) = False Then
                respSha = MsgBox(msg(115) + vbCrLf + vbCrLf + msg(116), MsgBoxStyle.YesNoCancel)
            End If

            If respSha = MsgBoxResult.Cancel Then
                '--el cancel implica no tancar ni tancar el tot, queem aturats--
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' A Yes whose save fails validation, or yields no file name, leaves fSalvat False, so the
        ' close is cancelled and the edits are kept.
        If fSalvat(NodeActiu) = False Then
            If respSha = MsgBoxResult.Yes Then
                Me.saveSpecificFile(Me.FileName)
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Held in a local before remFormulari runs, so eraseTreeViewNode receives the node index
        ' this form had at this point.
        nodeFormATancar = NodeActiu

        remFormulari()

        eraseTreeViewNode(nodeFormATancar)

        ' Edit mode is switched off through selConfiguracioEdicio only after the form has been
        ' removed.
        If modeEdicio = True Then
            selConfiguracioEdicio(False)
        End If

    End Sub
    ''' <summary>
    ''' Only the "10K" range changes the three parameter scales, to 0..9999, with the decimals and
    ''' constant taken from FE2ndec and FE2CteIng_DC. Gama is set by AplicaValors from the
    ''' characters of Model at index 9 onward. Every other range keeps the scales the controls
    ''' already hold.
    ''' </summary>
    Public Sub selExtremsSegonsGama()
        Dim gamaActual As String

        gamaActual = Gama(NodeActiu)
        If gamaActual = "10K" Then
            UCMTRL1.UCParam1.nDec = FE2ndec("270F")
            UCMTRL1.UCParam1.cteIng = FE2CteIng_DC("270F")
            UCMTRL1.UCParam1.vMax = 9999
            UCMTRL1.UCParam1.vMin = 0

            UCMTRL2.UCParam1.nDec = FE2ndec("270F")
            UCMTRL2.UCParam1.cteIng = FE2CteIng_DC("270F")
            UCMTRL2.UCParam1.vMax = 9999
            UCMTRL2.UCParam1.vMin = 0

            UCMTRL3.UCParam1.nDec = FE2ndec("270F")
            UCMTRL3.UCParam1.cteIng = FE2CteIng_DC("270F")
            UCMTRL3.UCParam1.vMax = 9999
            UCMTRL3.UCParam1.vMin = 0

        End If

        ' UCHist and UC420 take block 1's scale rather than one of their own, so this copy must
        ' run again after any change to UCMTRL1.UCParam1.
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec

        UC420.nDec = UCMTRL1.UCParam1.nDec
        UC420.cteIng = UCMTRL1.UCParam1.cteIng

    End Sub
    ''' <summary>
    ''' Reads live values through LogDades, with up to four tries counted in the shared intents
    ''' counter, then shows one value and three status flags on UCDisplay.
    ''' </summary>
    Public Sub log()
        Dim t As Integer

        intents = 0
        ' Only a result of 0 leaves early; results 1 to 6 have empty cases and loop again until
        ' intents reaches 4.
        Do While intents < 4
            Select Case LogDades()
                Case 0
                    Exit Do
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        Loop

        ' An intents value below 4 after the loop is taken as success.
        If intents < 4 Then
            t = 1
            ' ValorsLog is read from index 1: entries 1 and 2 form one value, scaled with block
            ' 1's parameters, and entry 3 holds the status bits.
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(t), ValorsLog(t + 1)), UCMTRL1.UCParam1)
            t = t + 2

            Dec2Bin(ValorsLog(t))
            ' Bits 8, 16 and 32 of ValorsLog(3) go to stRL1, stRL2 and stRL3.
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32

            ' State 6 is the one set after a failed exchange; a successful read moves the node to
            ' state 3 with no file name and marks it unsaved.
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False

            End If
        Else
            ' On failure the title shows msg(18) and the node goes to state 6, which
            ' controlMenusDev reads to disable saving and editing. Polling stops and its button
            ' goes back to image 0.
            FileName = msg(18)
            fPresent(NodeActiu) = 6
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Me.Close raises SHA_Closing, so the save prompts and the Cancel path apply here as well.
    ''' </summary>
    Public Sub tanca()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs every validator for the parts this node has, with no early exit, so all errors build up
    ''' in StrDescrErrors (cleared at the start) before presentaErrorsEdicio shows them. Returns
    ''' False if any validator failed.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim OK As Boolean
        Dim varOK_param As Boolean

        OK = True
        varOK_param = True

        StrDescrErrors = ""

        '--info general--
        varOK_param = UCInfoGral.controlValParametre(1)
        If varOK_param = False Then
            OK = False
        End If

        '--especific per a versio sonda amb sortida 420mA--
        If es420(NodeActiu) = True Then
            '--verifiquem valors 4-20mA--
            varOK_param = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
            If varOK_param = False Then
                OK = False
            End If
        End If

        ' NumReles gates the blocks cumulatively: a value of 2 checks blocks 1 and 2, and a value
        ' of 0 checks only the general and es420 parts.
        If NumReles(NodeActiu) > 0 Then
            varOK_param = UCMTRL1.controlValParametre
            If varOK_param = False Then
                OK = False
            End If

            varOK_param = UCTRL1.controlValParametre(0)
            If varOK_param = False Then
                OK = False
            End If
        End If

        If NumReles(NodeActiu) > 1 Then
            varOK_param = UCMTRL2.controlValParametre
            If varOK_param = False Then
                OK = False
            End If

            varOK_param = UCTRL2.controlValParametre(0)
            If varOK_param = False Then
                OK = False
            End If
        End If

        If NumReles(NodeActiu) > 2 Then
            varOK_param = UCMTRL3.controlValParametre
            If varOK_param = False Then
                OK = False
            End If

            varOK_param = UCTRL3.controlValParametre(0)
            If varOK_param = False Then
                OK = False
            End If
        End If

        VerificaNewDades = OK
    End Function

    ''' <summary>
    ''' Refreshes the texts of every user control, including blocks beyond NumReles.
    ''' </summary>
    Public Sub TextesCaixes()
        UCInfoGral.TextesCaixes()
        UCInterf.TextesCaixes()

        UC420.TextesCaixes()

        UCMTRL1.TextesCaixes()
        UCMTRL2.TextesCaixes()
        UCMTRL3.TextesCaixes()

        UCTRL1.TextesCaixes()
        UCTRL2.TextesCaixes()
        UCTRL3.TextesCaixes()

    End Sub
    ''' <summary>
    ''' Unpacks the shared Valors array, from index 1, into fields and controls. The read order is
    ''' the data layout: two hist bytes, four bytes when es420 is True, the node byte, the IdBlPant
    ''' byte, the AcReLlaç byte, then a 16-byte record for each block that NumReles allows.
    ''' emplenaValors writes in the same order, so a field added here needs the matching write
    ''' there. A prenVersio of False leaves the version box untouched.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        LblModel.Text = Model(NodeActiu)

        If prenVersio = True Then
            UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Every character of Model from index 9 onward becomes the range that selExtremsSegonsGama
        ' compares to "10K".
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)

        idxV = 1    'deixem la posicio zero pel tractament de l aplicacio del "patro" del fitxer a la ram del equip
        '-camps del model-
        vHistMaxV_2 = CType(Valors(idxV), Byte)
        idxV = idxV + 1

        vHistMaxV_1 = CType(Valors(idxV), Byte)
        idxV = idxV + 1


        '--especific per a versio sonda amb sortida 420mA--
        If es420(NodeActiu) = True Then
            vV4mA_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vV4mA_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1
            vV4mA = AgrupaHexValues(vV4mA_2, vV4mA_1)

            vV20mA_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vV20mA_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1
            vV20mA = AgrupaHexValues(vV20mA_2, vV20mA_1)
        End If

        ' The node byte is also stored in nNode for this node index.
        vNode = CType(Valors(idxV), Byte)
        idxV = idxV + 1

        nNode(NodeActiu) = vNode


        vIdBlPant = CType(Valors(idxV), Byte)
        idxV = idxV + 1

        vAcReLlaç = CType(Valors(idxV), Byte)
        idxV = idxV + 1

        ' Block record of 16 bytes: TempDetec 2, TempRepos 2, config byte 1, config byte 2,
        ' VMaxDet 2, VMaxRep 2, VMinDet 2, VMinRep 2, TempPM 2. The config pair is the only one
        ' read with _1 first.
        If NumReles(NodeActiu) > 0 Then

            vTempDetecR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempDetecR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR1_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR1_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

        End If

        ' Same 16-byte record for block 2, present only when NumReles is above 1.
        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempDetecR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR2_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR2_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1
        End If

        ' Same 16-byte record for block 3, present only when NumReles is above 2.
        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempDetecR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempReposR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vConfigR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxDetR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMaxRepR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinDetR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vVMinRepR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR3_2 = CType(Valors(idxV), Byte)
            idxV = idxV + 1

            vTempPMR3_1 = CType(Valors(idxV), Byte)
            idxV = idxV + 1
        End If

        '-fi camps del model-

        '--info general--
        UCInfoGral.txtNode.Text = vNode


        ' The node box is editable only when the character of Model at index 6 is 8.
        UCInfoGral.txtNode.Enabled = False
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then

            UCInfoGral.txtNode.Enabled = True
        End If

        UCInterf.CMBIdioma.SelectedIndex = -1
        ' vIdBlPant packs three choices: language in bits 1-2 (Mod 4), lock in bit 4, and screen
        ' in bits 8-64 ((And 120)/8). Example 45: 45 Mod 4 = 1, (45 And 4)/4 = 1, (45 And 120)/8 =
        ' 40/8 = 5. emplenaValors rebuilds this as 1 + 1*4 + 5*8 = 45.
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items.Item(vIdBlPant Mod 4)
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items.Item((vIdBlPant And 4) / 4)
        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items.Item(Int(((vIdBlPant And 120) / 8)))
        ' Only bits 4 and 8 of vAcReLlaç are used; a byte of 8 gives (8 And 12)/4 = 2.
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items.Item(Int((vAcReLlaç And 12) / 4))


        UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        If es420(NodeActiu) = True Then
            UC420.v4mA = vV4mA
            UC420.v20mA = vV20mA
            ' The UC420 range fields are cleared once the 4 and 20 mA values have been given.
            UC420.vMax = Nothing
            UC420.vMin = Nothing
        End If

        '--historic--
        vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
        ' The hist field is unpacked for every model, before any block.
        UCHist.vHist1 = vHistMaxV

        '--param rele 1-(si n hi ha)
        If NumReles(NodeActiu) > 0 Then

            '--info Rele-
            Dec2Bin(vConfigR1_1)

            ' Dec2Bin is called first so that the bit1..bit128 flags read here describe
            ' vConfigR1_1. A set bit 1 makes vDetRetardadaR1 False, and bit 8 does the same for
            ' vRepRetardadaR1.
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8

            ' Bits 2 and 4 pick CMBGDet item 0, 1 or 2, which emplenaValors writes back as
            ' SelectedIndex * 2. If both bits are set no case matches, and the box keeps its
            ' previous text.
            If bit2 = False And bit4 = False Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(2)
            End If

            ' Bits 16 and 32 pick CMBGRep in the same way, mirroring SelectedIndex * 16 in
            ' emplenaValors; both set leaves the box unchanged.
            If bit16 = False And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(2)
            End If

            ' Bits 64 and 128 choose between the two items of CMBAlR and of CMBStR.
            If bit64 = False Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items.Item(1)
            End If
            ' The flags now come from config byte 2, so the bit2 and bit4 tests below refer to
            ' that byte and not to byte 1.
            Dec2Bin(vConfigR1_2)

            '--Paramatre del Rele--
            vVMaxDetR1 = AgrupaHexValues(vVMaxDetR1_2, vVMaxDetR1_1)
            UCMTRL1.UCParam1.vMaxDet = vVMaxDetR1


            vVMaxRepR1 = AgrupaHexValues(vVMaxRepR1_2, vVMaxRepR1_1)
            UCMTRL1.UCParam1.vMaxRep = vVMaxRepR1

            ' A clear bit means the limit is on, since emplenaValors sets bit 2 only when CBMax is
            ' unchecked.
            If bit2 = False Then
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR1 = AgrupaHexValues(vVMinDetR1_2, vVMinDetR1_1)
            UCMTRL1.UCParam1.vMinDet = vVMinDetR1

            vVMinRepR1 = AgrupaHexValues(vVMinRepR1_2, vVMinRepR1_1)
            UCMTRL1.UCParam1.vMinRep = vVMinRepR1

            ' Same rule for bit 4 and CBMin.
            If bit4 = False Then
                UCMTRL1.UCParam1.CBMin.Checked = True
                UCMTRL1.UCParam1.TBMinDet.Enabled = True
                UCMTRL1.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMin.Checked = False

                UCMTRL1.UCParam1.TBMinDet.Enabled = False
                UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If


            'mostrem temps de deteccio i repso
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, Me.algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)

            ' TextesCaixesTempoRi, called just above, has to come after the CBMin/CBMax updates,
            ' because algunParamActiu(1) reads those check boxes.
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)

            '--temporizacio d alarma--

            If (vConfigR1_2 And MASC_TA) = 0 Then
                ' A clear bit 8 (MASC_TA) means CBAAct is checked.
                UCTRL1.CBAAct.Checked = True
            Else
                UCTRL1.CBAAct.Checked = False
            End If
            ' Bits 16 and 32 select CMBGA item 1 or 2, and neither bit selects 0; 48 matches no
            ' case and leaves the box unchanged. Example: byte 36 (4 + 32) means CBMax checked,
            ' CBMin unchecked, CBAAct checked and CMBGA item 2.
            Select Case vConfigR1_2 And (16 + 32)
                Case 0
                    UCTRL1.CMBGA.Text = UCTRL1.CMBGA.Items.Item(0)
                Case 16
                    UCTRL1.CMBGA.Text = UCTRL1.CMBGA.Items.Item(1)
                Case 32
                    UCTRL1.CMBGA.Text = UCTRL1.CMBGA.Items.Item(2)
            End Select


            vTempPMR1 = AgrupaHexValues(vTempPMR1_2, vTempPMR1_1)
            ' Uses the same 8192 and 16384 factors that emplenaValors passes to emplenaValorsTB
            ' when it packs TBTA back.
            UCTRL1.TBTA.Text = AdaptaValorsVisualitzacio(vTempPMR1, 8192, 16384.0, 2)


            ' TBTA and CMBGA are editable only while CBAAct is checked.
            If UCTRL1.CBAAct.Checked = True Then
                UCTRL1.TBTA.Enabled = True
                UCTRL1.CMBGA.Enabled = True
            Else
                UCTRL1.TBTA.Enabled = False

                UCTRL1.CMBGA.Enabled = False
            End If
        End If

        '--param rele 2-(si n hi ha)
        If NumReles(NodeActiu) > 1 Then

            '--info Rele-
            Dec2Bin(vConfigR2_1)

            ' Same decoding as block 1, applied to vConfigR2_1 and vConfigR2_2 for UCTRL2 and
            ' UCMTRL2.
            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

            If bit2 = False And bit4 = False Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(2)
            End If

            If bit16 = False And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(2)
            End If

            If bit64 = False Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items.Item(1)
            End If
            ' The flags switch to config byte 2 of block 2 from here on.
            Dec2Bin(vConfigR2_2)

            '--Paramatre del Rele--
            vVMaxDetR2 = AgrupaHexValues(vVMaxDetR2_2, vVMaxDetR2_1)
            UCMTRL2.UCParam1.vMaxDet = vVMaxDetR2


            vVMaxRepR2 = AgrupaHexValues(vVMaxRepR2_2, vVMaxRepR2_1)
            UCMTRL2.UCParam1.vMaxRep = vVMaxRepR2

            If bit2 = False Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR2 = AgrupaHexValues(vVMinDetR2_2, vVMinDetR2_1)
            UCMTRL2.UCParam1.vMinDet = vVMinDetR2

            vVMinRepR2 = AgrupaHexValues(vVMinRepR2_2, vVMinRepR2_1)
            UCMTRL2.UCParam1.vMinRep = vVMinRepR2

            If bit4 = False Then
                UCMTRL2.UCParam1.CBMin.Checked = True
                UCMTRL2.UCParam1.TBMinDet.Enabled = True
                UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMin.Checked = False

                UCMTRL2.UCParam1.TBMinDet.Enabled = False
                UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

            'mostrem temps de deteccio i repso
            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, Me.algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)

            ' Follows the CBMin/CBMax updates for the same reason as in block 1.
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)


            '--temporizacio d alarma--

            If (vConfigR2_2 And MASC_TA) = 0 Then
                UCTRL2.CBAAct.Checked = True
            Else
                UCTRL2.CBAAct.Checked = False
            End If
            Select Case vConfigR2_2 And (16 + 32)
                Case 0
                    UCTRL2.CMBGA.Text = UCTRL2.CMBGA.Items.Item(0)
                Case 16
                    UCTRL2.CMBGA.Text = UCTRL2.CMBGA.Items.Item(1)
                Case 32
                    UCTRL2.CMBGA.Text = UCTRL2.CMBGA.Items.Item(2)
            End Select


            vTempPMR2 = AgrupaHexValues(vTempPMR2_2, vTempPMR2_1)
            ' Same TBTA scaling as block 1.
            UCTRL2.TBTA.Text = AdaptaValorsVisualitzacio(vTempPMR2, 8192, 16384.0, 2)
            If UCTRL2.CBAAct.Checked = True Then
                UCTRL2.TBTA.Enabled = True
                UCTRL2.CMBGA.Enabled = True
            Else
                UCTRL2.TBTA.Enabled = False

                UCTRL2.CMBGA.Enabled = False
            End If
        End If

        '--param rele 3-(si n hi ha)
        If NumReles(NodeActiu) > 2 Then

            '--info Rele-
            Dec2Bin(vConfigR3_1)

            ' Same decoding again, for vConfigR3_1 and vConfigR3_2 into UCTRL3 and UCMTRL3.
            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8


            If bit2 = False And bit4 = False Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(2)
            End If

            If bit16 = False And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(2)
            End If

            If bit64 = False Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items.Item(1)
            End If
            ' The flags switch to config byte 2 of block 3 from here on.
            Dec2Bin(vConfigR3_2)

            '--Paramatre del Rele--
            vVMaxDetR3 = AgrupaHexValues(vVMaxDetR3_2, vVMaxDetR3_1)
            UCMTRL3.UCParam1.vMaxDet = vVMaxDetR3
            vVMaxRepR3 = AgrupaHexValues(vVMaxRepR3_2, vVMaxRepR3_1)
            UCMTRL3.UCParam1.vMaxRep = vVMaxRepR3

            If bit2 = False Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR3 = AgrupaHexValues(vVMinDetR3_2, vVMinDetR3_1)
            UCMTRL3.UCParam1.vMinDet = vVMinDetR3
            vVMinRepR3 = AgrupaHexValues(vVMinRepR3_2, vVMinRepR3_1)
            UCMTRL3.UCParam1.vMinRep = vVMinRepR3

            If bit4 = False Then
                UCMTRL3.UCParam1.CBMin.Checked = True
                UCMTRL3.UCParam1.TBMinDet.Enabled = True
                UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMin.Checked = False

                UCMTRL3.UCParam1.TBMinDet.Enabled = False
                UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            'mostrem temps de deteccio i repso
            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, Me.algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)

            ' Runs after the block 3 check boxes are set, since algunParamActiu(3) reads them.
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)

            '--temporizacio d alarma--

            If (vConfigR3_2 And MASC_TA) = 0 Then
                UCTRL3.CBAAct.Checked = True
            Else
                UCTRL3.CBAAct.Checked = False
            End If
            Select Case vConfigR3_2 And (16 + 32)
                Case 0
                    UCTRL3.CMBGA.Text = UCTRL3.CMBGA.Items.Item(0)
                Case 16
                    UCTRL3.CMBGA.Text = UCTRL3.CMBGA.Items.Item(1)
                Case 32
                    UCTRL3.CMBGA.Text = UCTRL3.CMBGA.Items.Item(2)
            End Select


            vTempPMR3 = AgrupaHexValues(vTempPMR3_2, vTempPMR3_1)
            ' Same TBTA scaling as the other blocks.
            UCTRL3.TBTA.Text = AdaptaValorsVisualitzacio(vTempPMR3, 8192, 16384.0, 2)
            If UCTRL3.CBAAct.Checked = True Then
                UCTRL3.TBTA.Enabled = True
                UCTRL3.CMBGA.Enabled = True
            Else
                UCTRL3.TBTA.Enabled = False

                UCTRL3.CMBGA.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds Valors from the controls, from index 1, in the same order AplicaValors reads it.
    ''' Whatever the controls show when this runs becomes the data that is sent, saved, or restored
    ''' on a cancelled edit.
    ''' </summary>
    Public Sub emplenaValors()
        ' ReDim without Preserve clears every entry, index 0 included; the upper bound is what
        ' extreuLongRAM returns for this model and version.
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        idxV = 1    'deixem la posicio zero pel tractament de l aplicacio del "patro" del fitxer a la ram del equip

        '-camps del model-
        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)

        '--especific per a versio sonda amb sortida 420mA--
        If es420(NodeActiu) = True Then
            ' The 4 and 20 mA values are written from the fields AplicaValors loaded, turned into
            ' text with block 1's scale, and not taken from UC420's boxes.
            emplenaValorsTB(AdaptaValorsVisualitzacio(vV4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            emplenaValorsTB(AdaptaValorsVisualitzacio(vV20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
        End If

        '--info gral--
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text)

        idxV = idxV + 1

        ' Packs the language, lock and screen indexes into one byte, the inverse of the decoding
        ' in AplicaValors.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)

        idxV = idxV + 1

        Valors(idxV) = 0
        ' Only the refresh choice is packed; every other bit of this byte is written as 0.
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)
        idxV = idxV + 1
        '-fi camps del model-


        '--info Rele1-(si n hi ha)
        If NumReles(NodeActiu) > 0 Then

            ' Writes the entries that sit where AplicaValors reads TempDetec and TempRepos, ahead
            ' of the config bytes.
            emplenaValorsTB_TMR(UCTRL1, True)


            ' Config byte 1: CMBMDet in bit 1, CMBGDet in bits 2-4, CMBMRep in bit 8, CMBGRep in
            ' bits 16-32, CMBAlR in bit 64, CMBStR in bit 128. Example indexes 1, 2, 0, 1, 1, 0
            ' give 1 + 4 + 0 + 16 + 64 = 85.
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * 2)

            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)

            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * 128)

            idxV = idxV + 1

            '-paramatres de rele 1-

            Valors(idxV) = 0

            ' Config byte 2: bits 1, 2, 4 and 8 mark no limit active, CBMax off, CBMin off and
            ' CBAAct off, and CMBGA adds 16 or 32.
            If algunParamActiu(1) = False Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL1.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL1.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCTRL1.CBAAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If

            Select Case UCTRL1.CMBGA.SelectedIndex
                Case 0
                    Valors(idxV) = Valors(idxV) Or 0
                Case 1
                    Valors(idxV) = Valors(idxV) Or 16
                Case 2
                    Valors(idxV) = Valors(idxV) Or 32
            End Select

            idxV = idxV + 1

            ' The four thresholds follow in the order VMaxDet, VMaxRep, VMinDet, VMinRep, each
            ' scaled with block 1's parameters.
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)


            Dim vGama As Integer
            ' vGama is 1 for CMBGA index 2 and 2 for any other index, while AplicaValors always
            ' unpacks TBTA with 2.
            If UCTRL1.CMBGA.SelectedIndex = 2 Then
                vGama = 1
            Else
                vGama = 2
            End If
            emplenaValorsTB(UCTRL1.TBTA.Text, 8192, 16384, vGama)

        End If

        '--info Rele2-(si n hi ha)
        If NumReles(NodeActiu) > 1 Then


            ' Block 2 is packed exactly like block 1.
            emplenaValorsTB_TMR(UCTRL2, True)


            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * 2)

            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)

            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * 128)

            idxV = idxV + 1

            '-paramatres de rele 2-

            Valors(idxV) = 0

            ' Same config byte 2 bits as block 1, taken from block 2's controls.
            If algunParamActiu(2) = False Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL2.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL2.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCTRL2.CBAAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If

            Select Case UCTRL2.CMBGA.SelectedIndex
                Case 0
                    Valors(idxV) = Valors(idxV) Or 0
                Case 1
                    Valors(idxV) = Valors(idxV) Or 16
                Case 2
                    Valors(idxV) = Valors(idxV) Or 32
            End Select

            idxV = idxV + 1

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)

            Dim vGama As Integer
            If UCTRL2.CMBGA.SelectedIndex = 2 Then
                vGama = 1
            Else
                vGama = 2
            End If
            emplenaValorsTB(UCTRL2.TBTA.Text, 8192, 16384, vGama)

        End If

        '--info Rele3-(si n hi ha)
        If NumReles(NodeActiu) > 2 Then

            ' Block 3 is packed exactly like block 1.
            emplenaValorsTB_TMR(UCTRL3, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * 2)

            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)

            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * 128)

            idxV = idxV + 1

            '-paramatres de rele 3-

            Valors(idxV) = 0

            ' Same config byte 2 bits, taken from block 3's controls.
            If algunParamActiu(3) = False Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL3.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL3.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCTRL3.CBAAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If

            Select Case UCTRL3.CMBGA.SelectedIndex
                Case 0
                    Valors(idxV) = Valors(idxV) Or 0
                Case 1
                    Valors(idxV) = Valors(idxV) Or 16
                Case 2
                    Valors(idxV) = Valors(idxV) Or 32
            End Select

            idxV = idxV + 1

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)
            Dim vGama As Integer
            If UCTRL3.CMBGA.SelectedIndex = 2 Then
                vGama = 1
            Else
                vGama = 2
            End If
            emplenaValorsTB(UCTRL3.TBTA.Text, 8192, 16384, vGama)

        End If

    End Sub

    ''' <summary>
    ''' Sets menus from the node state. State 6 disables saving, file recovery, editing and sending,
    ''' and state 4 disables device recovery, sending and the inspector; any other state enables all
    ''' of them.
    ''' </summary>
    Public Sub controlMenusDev()

        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True


        If fPresent(NodeActiu) = 6 Then
            MnuGuardar.Enabled = False
            MnuGuardarCom.Enabled = False
            MnuRecuperar.Enabled = False
            MnuEdit.Enabled = False
        Else
            MnuGuardar.Enabled = True
            MnuGuardarCom.Enabled = True
            MnuRecuperar.Enabled = True
            MnuEdit.Enabled = True
        End If

        MnuTancar.Enabled = True

        If fPresent(NodeActiu) = 4 Then
            MnuRecuperarAparell.Enabled = False
            MnuEnviarAparell.Enabled = False
            MnuInspector.Enabled = False
        Else
            MnuRecuperarAparell.Enabled = True
            MnuInspector.Enabled = True
            If fPresent(NodeActiu) = 6 Then
                MnuEnviarAparell.Enabled = False
            Else
                MnuEnviarAparell.Enabled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Disables the three top menus while an exchange is running.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub
    ''' <summary>
    ''' With advice True, an unsaved configuration is offered for saving first. Cancel, or a save
    ''' that leaves fSalvat False, stops before any exchange starts.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim respMBoxMain As MsgBoxResult

        If advice = True Then
            If Not fSalvat(NodeActiu) Then
                respMBoxMain = MsgBox(msg(115) + vbCrLf + vbCrLf + msg(116), MsgBoxStyle.YesNoCancel)
                If respMBoxMain = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf respMBoxMain = MsgBoxResult.Yes Then
                    Me.saveSpecificFile(Me.FileName)
                    If Not fSalvat(NodeActiu) Then Exit Sub

                End If
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Input stays disabled during the whole exchange and is enabled again at the end, after
        ' success and after failure alike.
        fPrincipal.desHabilitaControlsEntrada(True)

        deshabilitaMenuLocal()

        intents = 0
        ' Same retry scheme as log: only a result of 0 ends the loop early.
        Do While intents < 4
            Select Case RecuperaDades(False)
                Case 0
                    Exit Do
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        Loop

        If intents < 4 Then

            ' On success the retrieved data opens through NouFormulari with state 3 and an empty
            ' file name.
            NouFormulari(3, modelTmp, versioTmp, "", False)

        Else

            FileName = msg(18)
            fPresent(NodeActiu) = 6
            ' The failed form is marked saved, so SHA_Closing does not ask to save it.
            fSalvat(NodeActiu) = True


            Me.Cursor = Cursors.Default
            MsgBox(msg(102))

        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)

        controlBarraEinesDev()
        controlMenusDev()
    End Sub
    ''' <summary>
    ''' Validates first; invalid data shows the errors and nothing is sent. After the user confirms,
    ''' Valors is rebuilt from the controls and sent.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim msgBoxRes As Integer
        Dim longitud As Integer

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
        Else
            msgBoxRes = MsgBox(msg(121), MsgBoxStyle.YesNo)
            ' 6 is the value of MsgBoxResult.Yes.
            If msgBoxRes = 6 Then
                Me.Cursor = Cursors.WaitCursor
                fPrincipal.desHabilitaControlsEntrada(True)

                deshabilitaMenuLocal()

                emplenaValors()
                intents = 0

                ' This length is passed to EnviaDades together with the fixed frame size TSHA_TX
                ' (500).
                longitud = extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)


                ' Results 1 to 8 have empty cases and loop again; only 0 ends early, otherwise the
                ' loop runs until intents reaches 4.
                Do While intents < 4
                    Select Case CInt(EnviaDades(TSHA_TX, longitud))
                        Case 0
                            Exit Do
                        Case 1
                        Case 2
                        Case 3
                        Case 4
                        Case 5
                        Case 6
                        Case 7
                        Case 8
                    End Select
                Loop

                If intents < 4 Then

                    ' After a successful send, Valors is unpacked back into the controls with the
                    ' version box left as it is, so the display shows what was packed.
                    AplicaValors(False)

                Else

                    Me.Cursor = Cursors.Default
                    MsgBox(msg(102))
                End If
                Me.Cursor = Cursors.Default
                fPrincipal.desHabilitaControlsEntrada(False)

                controlMenusDev()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Valors is rebuilt before savefile runs. fSalvat, FileName and the tree label change only
    ''' when savefile returns a non-empty name. str is passed through as given: Nothing from Save
    ''' As, or the current FileName from Save.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim nouNomFitxer As String

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
        Else
            emplenaValors()
            nouNomFitxer = savefile(str)
            If nouNomFitxer <> vbNullString Then
                fSalvat(NodeActiu) = True
                Me.FileName = nouNomFitxer

                modTreeViewNode(FileName, NodeActiu)
            End If
        End If

    End Sub
    ''' <summary>
    ''' paramMxMn and nParams are set on all three blocks before carregaTabMTreballGral is called.
    ''' </summary>
    Public Sub carregaTabMTreball()

        UCMTRL1.UCParam1.paramMxMn = True
        UCMTRL1.nParams = 1
        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.nParams = 1
        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.nParams = 1

        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)
    End Sub
    ''' <summary>
    ''' Builds the tabs, loads the language texts, fills the language list and applies the range
    ''' scales. It then puts the form in view mode, with every tab except TPLog disabled.
    ''' </summary>
    Public Sub LoadInstancia()

        UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)
        carregaTabMTreball()
        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)
        UCHist.carregausercontrol()

        ' canviIdiomaFormulari runs before TextesCaixes. The language list is then rebuilt with
        ' three fixed names plus QuartIdioma for this node, and the position of each item is the
        ' index packed into the low two bits of the IdBlPant byte.
        canviIdiomaFormulari("SHA", Idioma, NodeActiu)
        TextesCaixes()

        UCInterf.CMBIdioma.Items.Clear()
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        ' Runs after the tabs are built, so the scales it copies to UCHist and UC420 are set on
        ' loaded controls.
        selExtremsSegonsGama()

        ' Offline mode, or a form opened by a load, disables the communication menu.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        ' If the character of Model at index 3 is Q or U, in either case, ctrlOpAparellCec is
        ' applied to this form.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If

        '--desactivem els tabs de moment
        For i As Integer = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                ' TPLog can be used only in states 1, 2 and 3.
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                Else
                    TabControl.TabPages(i).Enabled = False
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Enters edit mode: the menus switch, the node is marked unsaved, Valors is refilled from the
    ''' controls, and every tab except TPLog becomes enabled. That Valors snapshot is what
    ''' surtDeEdicio(False) reapplies to undo the edits, as long as nothing changes Valors in
    ''' between.
    ''' </summary>
    Public Sub entraEnEdicio()
        MnuModData.Enabled = False

        MnuAplicaCanvis.Enabled = True

        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        ' Must run before any edit, since Valors is the copy a cancel restores from.
        emplenaValors()

        For i As Integer = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = True
            Else
                TabControl.TabPages(i).Enabled = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' Leaving with aceptat False restores the controls from Valors and reruns each validator to
    ''' refresh them, ignoring the results. With aceptat True, VerificaNewDades must pass; otherwise
    ''' the errors are shown, False is returned and edit mode stays on. On both paths that exit, the
    ''' tabs return to view mode.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        surtDeEdicio = True

        If aceptat = False Then
            AplicaValors(False)

            UCInfoGral.controlValParametre(1)

            If es420(NodeActiu) = True Then
                UC420.controlValParametre(UCMTRL1.UCParam1, 0)
            End If

            If NumReles(NodeActiu) > 0 Then
                UCMTRL1.controlValParametre()
                UCTRL1.controlValParametre(0)
            End If

            If NumReles(NodeActiu) > 1 Then
                UCMTRL2.controlValParametre()
                UCTRL2.controlValParametre(0)
            End If

            If NumReles(NodeActiu) > 2 Then
                UCMTRL3.controlValParametre()
                UCTRL3.controlValParametre(0)
            End If
        Else

            If Not Me.VerificaNewDades() Then

                presentaErrorsEdicio(True)
                surtDeEdicio = False
                Exit Function
            End If
        End If


        MnuModData.Enabled = True

        MnuAplicaCanvis.Enabled = False

        MnuCancelaCanvis.Enabled = False

        For i As Integer = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                ' TPLog is enabled again for states 1 to 3; this loop does not disable it for
                ' other states.
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next

    End Function
#End Region

    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        Me.sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' recuperarFitxer receives the form type "SHA" and the model label text.
        recuperarFitxer("SHA", Me.LblModel.Text)

    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        Me.saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        ' Passing Nothing instead of FileName is the only difference between Save As and Save.
        Me.saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        Me.tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        Me.RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        '--activem pestanya log
        TabControl.SelectedIndex = -1
        ' Setting SelectedIndex to -1 first makes selecting TPLog a change even if TPLog was
        ' already selected. TabControl_SelectedIndexChanged returns at once for the -1 step.
        TabControl.SelectedTab = TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' Edit mode goes through the shared entraEnEdicioGeneral and surtDeEdicioGeneral helpers
        ' instead of calling entraEnEdicio or surtDeEdicio directly.
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub

    ''' <summary>
    ''' Opening TPTimer redraws each block's timing boxes from the stored vDetRetardada and
    ''' vRepRetardada fields, because CBMin or CBMax may have changed on another tab. PArranc is
    ''' enabled only while CBMin is checked.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' -1 occurs during MnuInspector_Click, and at that point there is no SelectedTab to read.
        If TabControl.SelectedIndex = -1 Then
            Exit Sub
        End If

        General.tabControlChanges(TabControl)

        If TabControl.SelectedTab.Name = "TPTimer" Then
            If NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
                If UCMTRL1.UCParam1.CBMin.Checked = True Then
                    UCTRL1.PArranc.Enabled = True
                Else
                    UCTRL1.PArranc.Enabled = False
                End If
            End If


            If NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)

                If UCMTRL2.UCParam1.CBMin.Checked = True Then
                    UCTRL2.PArranc.Enabled = True
                Else
                    UCTRL2.PArranc.Enabled = False
                End If

            End If


            If NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)

                If UCMTRL3.UCParam1.CBMin.Checked = True Then
                    UCTRL3.PArranc.Enabled = True
                Else
                    UCTRL3.PArranc.Enabled = False
                End If

            End If

        End If

    End Sub


End Class
