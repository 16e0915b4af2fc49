''' <summary>
''' Windows form that edits one device node's configuration: AplicaValors unpacks the flat byte
''' array Valors into user controls, emplenaValors packs the controls back into Valors in the same
''' order, and that array moves to and from a file or the device through retry loops. Up to three
''' relays, gated by NumReles(NodeActiu), each get timing controls, a current max/min parameter and
''' a max-only second parameter, with enable flags and delays carried in two configuration bytes per
''' relay. Editing starts with entraEnEdicio, which snapshots the controls into Valors, and ends
''' with surtDeEdicio, which either restores that snapshot or validates through VerificaNewDades.
''' Module state such as NodeActiu, fPresent, fSalvat, idxV and intents ties this form to the rest
''' of the program, and fPresent values 4 and 6 switch device or save menus off.
''' </summary>
Public Class SAD
    'Declaració de variables generals
    Dim vMagVar As Byte

    'SAD 420
    Public cteIng, nDecCI As Integer
    ''' <summary>
    ''' Each string holds the matching byte pair below, combined by AgrupaHexValues in AplicaValors;
    ''' emplenaValors re-encodes the pair the 420 selector does not point at from these stored
    ''' strings rather than from the text boxes.
    ''' </summary>
    Public vI4mA, vI20mA, vIR4mA, vIR20mA As String
    ''' <summary>
    ''' The byte named _2 is read from Valors before the _1 byte and passed first to
    ''' AgrupaHexValues; the threshold and time pairs in this class follow the same order.
    ''' </summary>
    Private vI4mA_1, vI4mA_2 As Byte
    Private vI20mA_1, vI20mA_2 As Byte
    Private vIR4mA_1, vIR4mA_2 As Byte
    Private vIR20mA_1, vIR20mA_2 As Byte

    'Param. funcionament
    Private vFE As String
    ''' <summary>
    ''' Raw FE bytes as read from Valors; AplicaValors combines them into vFE, derives cteIng and
    ''' nDecCI from it and hands both to selExtremsSegonsGama.
    ''' </summary>
    Public vFE1, vFE2 As Integer
    ''' <summary>
    ''' Combined offset magnitude; its sign lives in bit 0 of vSigneOffs and is shown as a leading +
    ''' or - in TBInf2.
    ''' </summary>
    Private vOffs As String
    Public vOffs1, vOffs2 As Integer
    ''' <summary>
    ''' Bit 0 is the offset sign and bits 2-3 index the CMBInf5 unit list; emplenaValors rebuilds
    ''' this byte from the TBInf2 sign character and CMBInf5.SelectedIndex * 4.
    ''' </summary>
    Private vSigneOffs As Byte


    'Parametres relevadors
    Private vFlagLlC As Byte
    'Relés 1
    Public vDetRetardadaR1, vRepRetardadaR1 As Boolean
    ''' <summary>
    ''' Detection and reset time bytes, read as _2/_1 pairs at the start of each relay's block in
    ''' Valors.
    ''' </summary>
    Public vTempDetecR1, vTempReposR1 As String
    Public vTempDetecR1_1, vTempDetecR1_2 As Byte
    Public vTempReposR1_1, vTempReposR1_2 As Byte

    ''' <summary>
    ''' Threshold strings built from the byte pairs below: current max and min (detection and reset)
    ''' are converted with UCParam1, the resistance max pair with UCParam2. Relays 2 and 3 repeat
    ''' this layout.
    ''' </summary>
    Private vIMaxDetR1, vIMaxRepR1, vIMinDetR1, vIMinRepR1, vRMaxDetR1, vRMaxRepR1 As String
    Private vIMaxDetR1_2, vIMaxDetR1_1 As Byte
    Private vIMaxRepR1_2, vIMaxRepR1_1 As Byte

    Private vIMinDetR1_2, vIMinDetR1_1 As Byte
    Private vIMinRepR1_2, vIMinRepR1_1 As Byte

    Private vRMaxDetR1_2, vRMaxDetR1_1 As Byte
    Private vRMaxRepR1_2, vRMaxRepR1_1 As Byte

    'Relés 2
    Public vDetRetardadaR2, vRepRetardadaR2 As Boolean
    Public vTempDetecR2, vTempReposR2 As String
    Public vTempDetecR2_1, vTempDetecR2_2 As Byte
    Public vTempReposR2_1, vTempReposR2_2 As Byte

    Private vIMaxDetR2, vIMaxRepR2, vIMinDetR2, vIMinRepR2, vRMaxDetR2, vRMaxRepR2 As String
    Private vIMaxDetR2_2, vIMaxDetR2_1 As Byte
    Private vIMaxRepR2_2, vIMaxRepR2_1 As Byte

    Private vIMinDetR2_2, vIMinDetR2_1 As Byte
    Private vIMinRepR2_2, vIMinRepR2_1 As Byte

    Private vRMaxDetR2_2, vRMaxDetR2_1 As Byte
    Private vRMaxRepR2_2, vRMaxRepR2_1 As Byte

    'Relés 3
    Public vDetRetardadaR3, vRepRetardadaR3 As Boolean
    Public vTempDetecR3, vTempReposR3 As String
    Public vTempDetecR3_1, vTempDetecR3_2 As Byte
    Public vTempReposR3_1, vTempReposR3_2 As Byte

    Private vIMaxDetR3, vIMaxRepR3, vIMinDetR3, vIMinRepR3, vRMaxDetR3, vRMaxRepR3 As String
    Private vIMaxDetR3_2, vIMaxDetR3_1 As Byte
    Private vIMaxRepR3_2, vIMaxRepR3_1 As Byte

    Private vIMinDetR3_2, vIMinDetR3_1 As Byte
    Private vIMinRepR3_2, vIMinRepR3_1 As Byte

    Private vRMaxDetR3_2, vRMaxDetR3_1 As Byte
    Private vRMaxRepR3_2, vRMaxRepR3_1 As Byte


    'Mascaras

    Public Const MASC_MAX_CURRENT As Integer = 2
    ''' <summary>
    ''' Each NOT_ constant equals the bitwise complement of its mask, since in two's complement Not
    ''' n = -(n + 1); Not 2 = -3, so x And NOT_MASC_MAX_CURRENT clears only the value-2 bit. The
    ''' masks 2, 4 and 32 are the bits emplenaValors sets in configuration byte 2 when the current
    ''' max, current min or second-parameter max checkbox is cleared.
    ''' </summary>
    Public Const NOT_MASC_MAX_CURRENT As Integer = -(MASC_MAX_CURRENT + 1)
    Public Const MASC_MIN_CURRENT As Integer = 4
    Public Const NOT_MASC_MIN_CURRENT As Integer = -(MASC_MIN_CURRENT + 1)
    Public Const MASC_MAX_RIZADO As Integer = 32
    Public Const NOT_MASC_MAX_RIZADO As Integer = -(MASC_MAX_RIZADO + 1)

    ''' <summary>
    ''' Passed as the first argument of EnviaDades in sendDadesToDevice.
    ''' </summary>
    Public Const TSAD_TX As Integer = 400

    'Declaració de la propietat FileName
    Private sFileName As String
    'Variable de nom original del formulari
    Private originalName As String


#Region "Constructors"
    Public Sub New()
        MyBase.New()
        'Crida requerida pel Windows Form Designer
        InitializeComponent()
    End Sub
#End Region


#Region "Propietats dels controls del formulari"

    'Propietats de fitxer
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            ' Stored before the title is rebuilt; every title starts with originalName, so
            ' SAD_Load must capture that before its first assignment here.
            sFileName = Value

            'Actualització del títol del formulari
            'Es calcula el numero de form per mantenir sincronitzcio amb IST
            Dim nxstr As String = CStr(modConstants.NodeActiu + 1)
            If modConstants.NodeActiu + 1 < 10 Then nxstr = "0" & nxstr
            nxstr = nxstr & ":"

            ' A blank name shows the untitled message text in place of a file name.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & nxstr & Idiomes.msg(16)
            Else
                Dim tmStr As String
                tmStr = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                tmStr = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(tmStr) - 4)
                Me.Text = originalName & " - " & nxstr & tmStr
            End If


        End Set
    End Property
#End Region
    'funció que diu si algun paràmetre actiu associat a un relé
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        ' True when any enable checkbox of the relay is ticked: current max, current min, or the
        ' second parameter's max (it has no min box). The return variable starts as False, so all
        ' boxes clear or an nRele outside 1-3 gives False. emplenaValors stores the negation as
        ' bit 1 of configuration byte 2, and the timing helpers receive the result as an argument.
        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMin.Checked = True Or _
                UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL1.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If

            Case 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or _
                UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL2.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If

            Case 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or _
                UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL3.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
        End Select
    End Function

    Private Sub SAD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captured before the first FileName assignment, because the setter prefixes every title
        ' with originalName.
        originalName = Me.Text
        Me.FileName = ""
        'Adaptem les dimensions del formulari
        adaptaSizeScreenForm(Me, False)
        ' Loads the user controls, texts and per-tab enablement before the tab images are
        ' assigned.
        LoadInstancia()

        'Imatges del control TABPAGE
        TabControl.ImageList = Inici.fPrincipal.TPagImageList
        ' Indexes refer to the main form's image list assigned just above.
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3

    End Sub
    Private Sub SAD_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'se ha realizado el logado y no se ha salvado?
        If UCLog.saved = False Then
            ' Unsaved log data: Cancel keeps the form open, Yes saves the log first, No closes
            ' without saving it.
            Select Case MsgBox(Idiomes.msg(149) & vbNewLine & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    UCLog.gravaLog()
            End Select
        End If

        'control de guardado de parametrizacion
        'antes de cerrar los formularios

        Dim msgboxres As MsgBoxResult
        ' saveAllFiles 1 or 2 answers for every form at once (Yes or No); otherwise the user is
        ' asked only when this node's parameters are unsaved. If no branch runs, msgboxres keeps
        ' its default 0, which is neither Cancel nor Yes, so the form simply closes.
        If modConstants.saveAllFiles = 1 Then
            msgboxres = MsgBoxResult.Yes
        ElseIf modConstants.saveAllFiles = 2 Then
            msgboxres = MsgBoxResult.No
        ElseIf fSalvat(modConstants.NodeActiu) = False Then
            msgboxres = MsgBox(Idiomes.msg(115) & vbNewLine & vbNewLine & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
        End If

        If msgboxres = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        ElseIf fSalvat(modConstants.NodeActiu) = False Then
            If msgboxres = MsgBoxResult.Yes Then
                ' A save that fails, for example because VerificaNewDades rejects the data, leaves
                ' fSalvat False and the close is cancelled, so a Yes answer never drops unsaved
                ' parameters.
                saveSpecificFile(Me.FileName)
                If fSalvat(modConstants.NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Dim tmp As Integer
        ' Copied before remFormulari so eraseTreeViewNode receives the node index this form was
        ' closing with.
        tmp = modConstants.NodeActiu
        remFormulari()
        eraseTreeViewNode(tmp)

        If modeEdicio = True Then
            selConfiguracioEdicio(False)
        End If

    End Sub

    ''' <summary>
    ''' Sets the scaling (nDec, cteIng) and limits (vMax, vMin) of each relay's two parameter
    ''' controls from Gama(NodeActiu), compared trimmed and upper-cased. Only "V10" is handled, so
    ''' any other range leaves the controls as they were and only the UCHist copy at the end runs.
    ''' The optional arguments let AplicaValors pass the nDecCI and cteIng it derived from FE.
    ''' </summary>
    Public Sub selExtremsSegonsGama(Optional ByVal pNDecCI As Integer = 0, Optional ByVal pCteIng As Integer = 16384)

        Dim auxStr As String
        Dim auxDbl As Double

        auxStr = Trim(Gama(modConstants.NodeActiu)).ToUpper

        Select Case auxStr
            Case "V10"

                'Param. Medida tensió
                UCMTRL1.UCParam1.nDec = pNDecCI
                UCMTRL1.UCParam1.cteIng = pCteIng
                ' vMax is the integer in TBInf1 scaled by exp10(pNDecCI), so TBInf1 must hold
                ' integer text or CInt throws. The second parameter gets a fixed 0-200 range with
                ' 2 decimals on every relay.
                UCMTRL1.UCParam1.vMax = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

                UCMTRL1.UCParam2.nDec = 2
                UCMTRL1.UCParam2.cteIng = 4096
                UCMTRL1.UCParam2.vMax = 200
                UCMTRL1.UCParam2.vMin = 0

                UCMTRL2.UCParam1.nDec = pNDecCI
                UCMTRL2.UCParam1.cteIng = pCteIng
                UCMTRL2.UCParam1.vMax = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

                UCMTRL2.UCParam2.nDec = 2
                UCMTRL2.UCParam2.cteIng = 4096
                UCMTRL2.UCParam2.vMax = 200
                UCMTRL2.UCParam2.vMin = 0

                UCMTRL3.UCParam1.nDec = pNDecCI
                UCMTRL3.UCParam1.cteIng = pCteIng
                UCMTRL3.UCParam1.vMax = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

                UCMTRL3.UCParam2.nDec = 2
                UCMTRL3.UCParam2.cteIng = 4096
                UCMTRL3.UCParam2.vMax = 200
                UCMTRL3.UCParam2.vMin = 0

                'Temporal
                Dim auxStrSAD As String
                ' Firmware text comes from versioDevice when fPresent is 1, 2 or 3 and from Versio
                ' otherwise; its first three characters must parse as a number for the Int calls
                ' below.
                Select Case fPresent(NodeActiu)
                    Case 1, 2, 3
                        auxStrSAD = Trim(versioDevice(NodeActiu))
                    Case Else
                        auxStrSAD = Trim(Versio(NodeActiu))
                End Select

                'Param. Mínims de tensió = FE / 10
                If Int(auxStrSAD.Substring(0, 3)) < vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 10
                    UCMTRL1.UCParam1.vMin = auxDbl.ToString
                Else
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 100
                    UCMTRL1.UCParam1.vMin = auxDbl.ToString
                End If

                If Int(auxStrSAD.Substring(0, 3)) < vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 10
                    UCMTRL2.UCParam1.vMin = auxDbl.ToString
                Else
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 100
                    UCMTRL2.UCParam1.vMin = auxDbl.ToString
                End If

                If Int(auxStrSAD.Substring(0, 3)) < vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 10
                    UCMTRL3.UCParam1.vMin = auxDbl.ToString
                Else
                    auxDbl = CInt(Me.UCInfoGral.TBInf1.Text) * exp10(pNDecCI) / 100
                    UCMTRL3.UCParam1.vMin = auxDbl.ToString
                End If
        End Select

        ' UCHist takes relay 1's scaling for both historic values, so this must follow the
        ' per-range settings above.
        UCHist.cteIng1 = Me.UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = Me.UCMTRL1.UCParam1.nDec

        UCHist.cteIng2 = Me.UCMTRL1.UCParam2.cteIng
        UCHist.nDec2 = Me.UCMTRL1.UCParam2.nDec

    End Sub

    'Procediments relacionats amb les comunicacions
    Public Sub log()

        ' intents is reset here but never incremented by this method; only a 0 from LogDades
        ' leaves the loop early, every other code repeats it until intents reaches 4.
        intents = 0

        Do While intents < 4

            Select Case LogDades()

                Case 0 'tot correcte
                    Exit Do
                Case 1 'error de CRC
                Case 2 'error de command 
                Case 3 'error de time out
                Case 4 'error de comunicacions
                Case 5 'port tancat
                Case 6 'port ocupat
            End Select

        Loop

        ' ValorsLog is read from index 1: bytes 1-2 and 5-6 are scaled through relay 1's UCParam1
        ' and UCParam2, bytes 3-4 through fixed arguments, and byte 7 holds the relay outputs.
        If intents < 4 Then
            Dim iDev As Integer
            iDev = 1
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(iDev), ValorsLog(iDev + 1)), UCMTRL1.UCParam1)
            iDev = iDev + 2

            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(iDev), ValorsLog(iDev + 1)), 1280, 2 ^ 14, 1)
            iDev = iDev + 2

            UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(iDev), ValorsLog(iDev + 1)), UCMTRL1.UCParam2)
            iDev = iDev + 2

            'Sortides
            Dec2Bin(ValorsLog(iDev))

            ' After Dec2Bin of the output byte, bit8, bit16 and bit32 drive the states shown for
            ' relays 1, 2 and 3.
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32
            'end Sortides

            If fPresent(NodeActiu) = 6 Then
                ' A successful read after an earlier failure (fPresent 6) returns the node to
                ' state 3, clears the file name and marks the parameters unsaved.
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If

        Else
            ' All attempts failed: the title shows the failure text, fPresent becomes 6, which
            ' makes controlMenusDev disable saving, editing and sending, and polling stops.
            FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102))
            ModePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Public Sub tanca()
        Me.Close()
    End Sub

#Region "Control de nous valors"
    'Verificació de que els nous valors introduits son correctes
    Public Function VerificaNewDades() As Boolean

        ' Every check runs even after an earlier one fails, so each control validates its own
        ' fields in one pass, and the result is False if any check failed. StrDescrErrors is
        ' emptied first so the pass starts with no error text; callers show the errors with
        ' presentaErrorsEdicio when this returns False.
        Dim plegat As Boolean = True
        Dim auxBbol As Boolean = True
        Dim auxBool2 As Boolean = True

        StrDescrErrors = ""

        'Es modifiquen les dades en la info. general
        auxBool2 = UCInfoGral.controlValParametre(0)
        If Not auxBool2 Then
            auxBbol = False
        End If

        'control de valor 420
        If es420(NodeActiu) = True Then
            ' Only the 420 pair selected in CMBSel420 is validated, against UCParam1 for index 0
            ' and UCParam2 for index 1; any other index leaves auxBool2 at the general-info
            ' result, which was already counted.
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    auxBool2 = UC420.controlValParametre(UCMTRL1.UCParam1, 0)

                Case 1
                    auxBool2 = UC420.controlValParametre(UCMTRL1.UCParam2, 0)

            End Select
            If auxBool2 = False Then
                auxBbol = False
            End If
        End If

        'Es modifiquen les dades del modeTreball del relé 1
        If NumReles(NodeActiu) > 0 Then

            ' Each relay block is checked only when the node has that many relays (NumReles > 0, >
            ' 1, > 2), the same gating AplicaValors and emplenaValors use.
            auxBool2 = UCMTRL1.controlValParametre()
            If Not auxBool2 Then
                auxBbol = False
            End If

            auxBool2 = UCTRL1.controlValParametre(0)
            If Not auxBool2 Then
                auxBbol = False
            End If
        End If


        'Es modifiquen les dades del modeTreball del relé 2
        If NumReles(NodeActiu) > 1 Then

            auxBool2 = UCMTRL2.controlValParametre()
            If Not auxBool2 Then
                auxBbol = False
            End If

            auxBool2 = UCTRL2.controlValParametre(0)
            If Not auxBool2 Then
                auxBbol = False
            End If
        End If


        'Es modifiquen les dades del modeTreball del relé 3
        If NumReles(NodeActiu) > 2 Then

            auxBool2 = UCMTRL3.controlValParametre()
            If Not auxBool2 Then
                auxBbol = False
            End If

            auxBool2 = UCTRL3.controlValParametre(0)
            If Not auxBool2 Then
                auxBbol = False
            End If
        End If

        If auxBbol = False Then
            plegat = False
        End If

        'Retornem un boolea segons el resultat del control
        VerificaNewDades = plegat

    End Function
#End Region

#Region "Selecció de valors"

    ''' <summary>
    ''' Refreshes box texts on every user control, relays 2 and 3 included whatever NumReles is;
    ''' LoadInstancia calls it right after switching the form language.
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

    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        Me.LblModel.Text = Model(NodeActiu)
        If prenVersio = True Then
            Me.UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If
        idxV = 1


        'Valor màxim per Hist.
        vHistMaxI_2 = Valors(idxV)
        idxV = idxV + 1

        vHistMaxI_1 = Valors(idxV)
        idxV = idxV + 1


        vHistMaxR_2 = Valors(idxV)
        idxV = idxV + 1

        vHistMaxR_1 = Valors(idxV)
        idxV = idxV + 1

        'Paràmetres de funcionament
        vFE2 = Valors(idxV)
        idxV = idxV + 1

        vFE1 = Valors(idxV)
        idxV = idxV + 1

        vOffs2 = Valors(idxV)
        idxV = idxV + 1

        vOffs1 = Valors(idxV)
        idxV = idxV + 1

        ' The 420 block holds four byte pairs (current 4mA and 20mA, then IR 4mA and 20mA)
        ' followed by the flag byte that emplenaValors writes as 6 or 5.
        If es420(NodeActiu) = True Then
            vI4mA_2 = Valors(idxV)
            idxV = idxV + 1
            vI4mA_1 = Valors(idxV)
            idxV = idxV + 1
            vI4mA = AgrupaHexValues(vI4mA_2, vI4mA_1)

            vI20mA_2 = Valors(idxV)
            idxV = idxV + 1
            vI20mA_1 = Valors(idxV)
            idxV = idxV + 1
            vI20mA = AgrupaHexValues(vI20mA_2, vI20mA_1)

            vIR4mA_2 = Valors(idxV)
            idxV = idxV + 1
            vIR4mA_1 = Valors(idxV)
            idxV = idxV + 1
            vIR4mA = AgrupaHexValues(vIR4mA_2, vIR4mA_1)

            vIR20mA_2 = Valors(idxV)
            idxV = idxV + 1
            vIR20mA_1 = Valors(idxV)
            idxV = idxV + 1
            vIR20mA = AgrupaHexValues(vIR20mA_2, vIR20mA_1)

            vFlagLlC = Valors(idxV)
            idxV = idxV + 1
        End If

        vNode = Valors(idxV)
        idxV = idxV + 1
        ' The node number read from the data also updates nNode for this node index.
        nNode(NodeActiu) = vNode

        vIdBlPant = Valors(idxV)
        idxV = idxV + 1

        'refresc
        vAcReLlaç = Valors(idxV)
        idxV = idxV + 1

        'Magnitud
        vMagVar = Valors(idxV)
        idxV = idxV + 1

        'unitat varible
        If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then

            vUnitVar = Valors(idxV)
            idxV = idxV + 1

        End If

        'signe de l'offset
        vSigneOffs = Valors(idxV)
        idxV = idxV + 1

        'Es modifiquen les dades del modeTreball del relé 1
        If NumReles(NodeActiu) > 0 Then
            'Temps
            'Temps de deteccio
            vTempDetecR1_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR1_1 = Valors(idxV)
            idxV = idxV + 1
            'Temps de reposicio
            vTempReposR1_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR1_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR1_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR1_2 = Valors(idxV)
            idxV = idxV + 1


            'Intensitat
            vIMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vIMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            ''Resistència
            vRMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        'Es modifiquen les dades del modeTreball del relé 2
        If NumReles(NodeActiu) > 1 Then
            'Temps
            'Temps de deteccio
            vTempDetecR2_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR2_1 = Valors(idxV)
            idxV = idxV + 1
            'Temps de reposicio
            vTempReposR2_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR2_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR2_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR2_2 = Valors(idxV)
            idxV = idxV + 1


            'Intensitat
            vIMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vIMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            ''Resistència
            vRMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        'Es modifiquen les dades del modeTreball del relé 3
        If NumReles(NodeActiu) > 2 Then
            'Temps
            'Temps de deteccio
            vTempDetecR3_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR3_1 = Valors(idxV)
            idxV = idxV + 1
            'Temps de reposicio
            vTempReposR3_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR3_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR3_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR3_2 = Valors(idxV)
            idxV = idxV + 1


            'Intensitat
            vIMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vIMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vIMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vIMinRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vIMinRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            ''Resistència
            vRMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1
        End If


        ' Older firmware only: two unit-text address bytes, then two magnitude-text address bytes,
        ' each read _1 first.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then
            vAddrTxtUnt_1 = Valors(idxV)
            idxV = idxV + 1
            vAddrtxtUnt_2 = Valors(idxV)
            idxV = idxV + 1

            vAddrTxtMag_1 = Valors(idxV)
            idxV = idxV + 1
            vAddrTxtMag_2 = Valors(idxV)
            idxV = idxV + 1

        End If

        'Es destransformen els valors necessaris per la seva connversió a visualització
        'Constant d'ingenieria


        vFE = AgrupaHexValues(CByte(vFE2), CByte(vFE1))
        ' FE is shown unscaled (arguments 1, 1, 0) and then turned into the engineering constant
        ' and decimal count for selExtremsSegonsGama, which runs before the offset and relay
        ' thresholds are converted through the UCParam controls it configures.
        UCInfoGral.TBInf1.Text = AdaptaValorsVisualitzacio(vFE, 1, 1, 0)
        cteIng = FE2CteIng_DC(vFE)
        nDecCI = FE2ndec(vFE)

        'canviem valor cteIng
        selExtremsSegonsGama(nDecCI, cteIng)

        'Historic de magnituds
        vHistMaxI = AgrupaHexValues(vHistMaxI_2, vHistMaxI_1)
        UCHist.vHist1 = vHistMaxI

        vHistMaxR = AgrupaHexValues(vHistMaxR_2, vHistMaxR_1)
        UCHist.vHist2 = vHistMaxR


        UCInfoGral.txtNode.Text = CStr(vNode)
        UCInfoGral.txtNode.Enabled = False
        ' The offset is scaled like relay 1's UCParam1 and then given an explicit sign, which
        ' emplenaValors relies on: it drops the first character with Substring(1) and tests it for
        ' "-". vSigneOffs 5 has bit 0 set, so the text becomes "-" plus the value.
        vOffs = AgrupaHexValues(CByte(vOffs2), CByte(vOffs1))
        UCInfoGral.TBInf2.Text = AdaptaValorsVisualitzacio(vOffs, UCMTRL1.UCParam1)
        If (vSigneOffs And 1) = 1 Then
            UCInfoGral.TBInf2.Text = "-" & UCInfoGral.TBInf2.Text
        Else
            UCInfoGral.TBInf2.Text = "+" & UCInfoGral.TBInf2.Text
        End If

        ' The seventh model character must be numeric; 8 makes the node address editable.
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then 'Adreça regulable
            UCInfoGral.txtNode.Enabled = True
        End If


        'Idioma
        UCInterf.CMBIdioma.SelectedIndex = -1
        ' Bits 0-1 of vIdBlPant pick one of the four language entries added in LoadInstancia: for
        ' 45, 45 Mod 4 = 1.
        UCInterf.CMBIdioma.Text = CStr(UCInterf.CMBIdioma.Items(vIdBlPant Mod 4))
        'Unitat Magnitud + unitat
        Dim AuxStr As String
        Dim auxBool As Boolean


        ' Older firmware identifies the unit by comparing the stored address pair with the three
        ' known unit addresses for this device and TROM version; a match selects CMBInf4 item 0, 1
        ' or 2 and appends the unit text to the parameter titles, while no match sets auxBool and
        ' raises the message box further down.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then
            AuxStr = msg(75)

            If (vAddrtxtUnt_2 = SAD_AddUnitIntmAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))) And (vAddrTxtUnt_1 = SAD_AddUnitIntmAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))) Then

                UCInfoGral.CMBInf4.Text = CStr(UCInfoGral.CMBInf4.Items(0))
                AuxStr = AuxStr & "(" & txt(59) & ")"
            ElseIf (vAddrtxtUnt_2 = SAD_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))) And (vAddrTxtUnt_1 = SAD_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))) Then

                UCInfoGral.CMBInf4.Text = CStr(UCInfoGral.CMBInf4.Items(1))
                AuxStr = AuxStr & "(" & txt(57) & ")"
            ElseIf (vAddrtxtUnt_2 = SAD_AddUnitIntKAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))) And (vAddrTxtUnt_1 = SAD_AddUnitIntKAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))) Then

                UCInfoGral.CMBInf4.Text = CStr(UCInfoGral.CMBInf4.Items(2))
                AuxStr = AuxStr & "(" & txt(58) & ")"

            Else
                auxBool = True
            End If

            If Not auxBool Then
                Me.UCMTRL1.UCParam1.LblTitol.Text = AuxStr
                Me.UCMTRL2.UCParam1.LblTitol.Text = AuxStr
                Me.UCMTRL3.UCParam1.LblTitol.Text = AuxStr
            End If

        Else

            ' Newer firmware selects magnitude and unit directly by index: vMagVar only from the
            ' FW limit on, vUnitVar always, and both must be valid item indexes. AuxStr stays
            ' Nothing on this path, so the 420 labels below get only their suffixes.
            If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                UCInfoGral.CMBInf6.Text = CStr(UCInfoGral.CMBInf6.Items(vMagVar))
            End If
            UCInfoGral.CMBInf4.Text = CStr(UCInfoGral.CMBInf4.Items(vUnitVar))

        End If

        '''''420'''''
        If es420(NodeActiu) = True Then

            Me.UC420.Lbl4mA.Text = AuxStr & "- 4mA"
            Me.UC420.Lbl20mA.Text = AuxStr & "- 20mA"

        End If

        Dim Aux As String

        ' Unrecognised unit addresses: the message lists the model and version, and a node in
        ' state 1, 2 or 3 is moved to state 6 so controlMenusDev disables saving and sending.
        If auxBool = True Then
            Aux = msg(136)

            If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then

                Aux = Aux & vbNewLine & msg(137)
                fPresent(NodeActiu) = 6
            End If

            Aux = Aux & vbNewLine & msg(138) & ":"

            Aux = Aux & vbNewLine & vbNewLine & msg(141) & "1.6.1"

            Aux = Aux & vbNewLine & msg(142) & Model(NodeActiu) & ": " & Versio(NodeActiu)

            MsgBox(Aux)

        Else
            Me.UCDisplay.LblUnit01.Text = UCInfoGral.CMBInf4.Text

        End If

        'Unitat Offset
        UCInfoGral.CMBInf5.Items.Clear()

        'Temporal
        UCInfoGral.CMBInf5.Items.Add("100mV")
        UCInfoGral.CMBInf5.Items.Add("60mV")
        UCInfoGral.CMBInf5.Items.Add("50mV")

        ' Bits 2-3 of vSigneOffs pick one of the three units added above: vSigneOffs 5 gives (5
        ' And 12) / 4 = 1, the second item.
        UCInfoGral.CMBInf5.Text = CStr(UCInfoGral.CMBInf5.Items(Int((vSigneOffs And 12) / 4)))

        'Descripcio general
        UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        ' Bit 2 of vIdBlPant selects the lock setting and bits 3-6 the screen: for 45, (45 And 4)
        ' / 4 = 1 and (45 And 120) / 8 = 5, matching how emplenaValors packs them with * 4 and *
        ' 8.
        UCInterf.CMBBloqueig.Text = CStr(UCInterf.CMBBloqueig.Items((vIdBlPant And 4) / 4))
        UCInterf.CMBPantalla.Text = CStr(UCInterf.CMBPantalla.Items(Int((vIdBlPant And 120) / 8)))

        'Refrescament llaç de corrent
        UCInterf.CMBRefresc.Text = CStr(UCInterf.CMBRefresc.Items(Int((vAcReLlaç And 12) / 4)))

        'Analogica
        If es420(NodeActiu) = True Then

            ' vAcReLlaç holds the refresh index in bits 2-3 and the 420 selection from bit 4 up:
            ' for 20, (20 And 12) / 4 = 1 and Int(20 / 16) = 1, so CMBSel420 shows item 1 and the
            ' IR pair is loaded. emplenaValors writes the byte back as refresh * 4 Or selection *
            ' 16.
            UC420.CMBSel420.Text = CStr(UC420.CMBSel420.Items(Int(vAcReLlaç / 16)))

            Select Case Int(vAcReLlaç / 16)
                Case 0
                    UC420.v4mA = vI4mA
                    UC420.v20mA = vI20mA
                Case 1
                    UC420.v4mA = vIR4mA
                    UC420.v20mA = vIR20mA
            End Select

        End If

        'Es modifiquen les dades del modeTreball del relé 1
        If NumReles(NodeActiu) > 0 Then
            ' Configuration byte 1: bit1 and bit8 clear mean delayed detection and reset (the
            ' flags are negated), bits 2/4 and 16/32 index the general delay combos, bit64 and
            ' bit128 the two StR combos. For 19 (16 + 2 + 1) this gives vDetRetardadaR1 False,
            ' vRepRetardadaR1 True, CMBGDet item 1 and CMBGRep item 1. If both bits of a pair are
            ' set no branch matches and that combo keeps its previous text.
            Dec2Bin(vConfigR1_1)
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8

            'Demora de deteccio Gral.
            If bit2 = False And bit4 = False Then
                UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(0))
            End If

            If bit2 = True And bit4 = False Then
                UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(1))
            End If

            If bit2 = False And bit4 = True Then
                UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(2))
            End If

            'Demora de reposicio Gral.
            If bit16 = False And bit32 = False Then
                UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(0))
            End If

            If bit16 = True And bit32 = False Then
                UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(1))
            End If

            If bit16 = False And bit32 = True Then
                UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(2))
            End If

            'Misc

            If bit64 = False Then
                UCMTRL1.UcStR.CMBAlR.Text = CStr(UCMTRL1.UcStR.CMBAlR.Items(0))
            Else
                UCMTRL1.UcStR.CMBAlR.Text = CStr(UCMTRL1.UcStR.CMBAlR.Items(1))
            End If

            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = CStr(UCMTRL1.UcStR.CMBStR.Items(0))
            Else
                UCMTRL1.UcStR.CMBStR.Text = CStr(UCMTRL1.UcStR.CMBStR.Items(1))
            End If

            'Intensitat

            Dec2Bin(vConfigR1_2)


            'IMaxDet
            vIMaxDetR1 = AgrupaHexValues(vIMaxDetR1_2, vIMaxDetR1_1)
            ' Thresholds are converted with UCParam1's or UCParam2's scaling, so
            ' selExtremsSegonsGama must already have run for this relay.
            UCMTRL1.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR1, UCMTRL1.UCParam1)

            'IMaxRep


            vIMaxRepR1 = AgrupaHexValues(vIMaxRepR1_2, vIMaxRepR1_1)
            UCMTRL1.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR1, UCMTRL1.UCParam1)

            'check
            If bit2 = False Then
                ' Bit2 of configuration byte 2 set means the current max check is off, and clear
                ' ticks the checkbox and enables both max text boxes; bit4 and bit32 below do the
                ' same for current min and the second parameter's max, the same bits as
                ' MASC_MAX_CURRENT, MASC_MIN_CURRENT and MASC_MAX_RIZADO.
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False

            End If

            'IMinDet

            vIMinDetR1 = AgrupaHexValues(vIMinDetR1_2, vIMinDetR1_1)
            UCMTRL1.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR1, UCMTRL1.UCParam1)

            'IMinRep
            vIMinRepR1 = AgrupaHexValues(vIMinRepR1_2, vIMinRepR1_1)
            UCMTRL1.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR1, UCMTRL1.UCParam1)

            'check
            If bit4 = False Then
                UCMTRL1.UCParam1.CBMin.Checked = True
                UCMTRL1.UCParam1.TBMinDet.Enabled = True
                UCMTRL1.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMin.Checked = False
                UCMTRL1.UCParam1.TBMinDet.Enabled = False
                UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If

            'RMaxDet

            vRMaxDetR1 = AgrupaHexValues(vRMaxDetR1_2, vRMaxDetR1_1)
            UCMTRL1.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRMaxDetR1, UCMTRL1.UCParam2)


            'RMaxRep

            vRMaxRepR1 = AgrupaHexValues(vRMaxRepR1_2, vRMaxRepR1_1)
            UCMTRL1.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRMaxRepR1, UCMTRL1.UCParam2)

            'check
            If bit32 = False Then
                UCMTRL1.UCParam2.CBMax.Checked = True
                UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam2.CBMax.Checked = False
                UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                UCMTRL1.UCParam2.TBMaxRep.Enabled = False

            End If

            ' Runs after the checkboxes are set because algunParamActiu reads them; the delay
            ' flags decoded from configuration byte 1 decide how the timing combos and text boxes
            ' are presented.
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
        End If

        If NumReles(NodeActiu) > 1 Then
            ' Relay 2 decodes its two configuration bytes exactly like relay 1, into UCTRL2 and
            ' UCMTRL2.
            Dec2Bin(vConfigR2_1)
            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

            'Demora de deteccio Gral.
            If bit2 = False And bit4 = False Then
                UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(0))
            End If

            If bit2 = True And bit4 = False Then
                UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(1))
            End If

            If bit2 = False And bit4 = True Then
                UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(2))
            End If

            'Demora de reposicio Gral.
            If bit16 = False And bit32 = False Then
                UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(0))
            End If

            If bit16 = True And bit32 = False Then
                UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(1))
            End If

            If bit16 = False And bit32 = True Then
                UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(2))
            End If

            'Misc
            If bit64 = False Then
                UCMTRL2.UcStR.CMBAlR.Text = CStr(UCMTRL2.UcStR.CMBAlR.Items(0))
            Else
                UCMTRL2.UcStR.CMBAlR.Text = CStr(UCMTRL2.UcStR.CMBAlR.Items(1))
            End If

            If bit128 = False Then
                UCMTRL2.UcStR.CMBStR.Text = CStr(UCMTRL2.UcStR.CMBStR.Items(0))
            Else
                UCMTRL2.UcStR.CMBStR.Text = CStr(UCMTRL2.UcStR.CMBStR.Items(1))
            End If

            'Intensitat
            Dec2Bin(vConfigR2_2)


            'IMaxDet
            vIMaxDetR2 = AgrupaHexValues(vIMaxDetR2_2, vIMaxDetR2_1)
            UCMTRL2.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR2, UCMTRL2.UCParam1)

            'IMaxRep
            vIMaxRepR2 = AgrupaHexValues(vIMaxRepR2_2, vIMaxRepR2_1)
            UCMTRL2.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR2, UCMTRL2.UCParam1)

            'check
            If bit2 = False Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            'IMinDet
            vIMinDetR2 = AgrupaHexValues(vIMinDetR2_2, vIMinDetR2_1)
            UCMTRL2.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR2, UCMTRL2.UCParam1)

            'IMinRep
            vIMinRepR2 = AgrupaHexValues(vIMinRepR2_2, vIMinRepR2_1)
            UCMTRL2.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR2, UCMTRL2.UCParam1)

            'check
            If bit4 = False Then
                UCMTRL2.UCParam1.CBMin.Checked = True
                UCMTRL2.UCParam1.TBMinDet.Enabled = True
                UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMin.Checked = False
                UCMTRL2.UCParam1.TBMinDet.Enabled = False
                UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

            'RMaxDet
            vRMaxDetR2 = AgrupaHexValues(vRMaxDetR2_2, vRMaxDetR2_1)
            UCMTRL2.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRMaxDetR2, UCMTRL2.UCParam2)

            'RMaxRep
            vRMaxRepR2 = AgrupaHexValues(vRMaxRepR2_2, vRMaxRepR2_1)
            UCMTRL2.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRMaxRepR2, UCMTRL2.UCParam2)

            'check
            If bit32 = False Then
                UCMTRL2.UCParam2.CBMax.Checked = True
                UCMTRL2.UCParam2.TBMaxDet.Enabled = True
                UCMTRL2.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam2.CBMax.Checked = False
                UCMTRL2.UCParam2.TBMaxDet.Enabled = False
                UCMTRL2.UCParam2.TBMaxRep.Enabled = False
            End If

            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)

        End If

        'Es modifiquen les dades del modeTreball del relé 3
        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 repeats the same decoding into UCTRL3 and UCMTRL3.
            Dec2Bin(vConfigR3_1)
            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8

            'Demora de deteccio Gral.
            If bit2 = False And bit4 = False Then
                UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(0))
            End If

            If bit2 = True And bit4 = False Then
                UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(1))
            End If

            If bit2 = False And bit4 = True Then
                UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(2))
            End If

            'Demora de reposicio Gral.
            If bit16 = False And bit32 = False Then
                UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(0))
            End If

            If bit16 = True And bit32 = False Then
                UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(1))
            End If

            If bit16 = False And bit32 = True Then
                UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(2))
            End If

            'Misc
            If bit64 = False Then
                UCMTRL3.UcStR.CMBAlR.Text = CStr(UCMTRL3.UcStR.CMBAlR.Items(0))
            Else
                UCMTRL3.UcStR.CMBAlR.Text = CStr(UCMTRL3.UcStR.CMBAlR.Items(1))
            End If

            If bit128 = False Then
                UCMTRL3.UcStR.CMBStR.Text = CStr(UCMTRL3.UcStR.CMBStR.Items(0))
            Else
                UCMTRL3.UcStR.CMBStR.Text = CStr(UCMTRL3.UcStR.CMBStR.Items(1))
            End If

            'Intensitat
            Dec2Bin(vConfigR3_2)


            'IMaxDet
            vIMaxDetR3 = AgrupaHexValues(vIMaxDetR3_2, vIMaxDetR3_1)
            UCMTRL3.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR3, UCMTRL3.UCParam1)

            'IMaxRep
            vIMaxRepR3 = AgrupaHexValues(vIMaxRepR3_2, vIMaxRepR3_1)
            UCMTRL3.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR3, UCMTRL3.UCParam1)

            'check
            If bit2 = False Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If

            'IMinDet
            vIMinDetR3 = AgrupaHexValues(vIMinDetR3_2, vIMinDetR3_1)
            UCMTRL3.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR3, UCMTRL3.UCParam1)

            'IMinRep
            vIMinRepR3 = AgrupaHexValues(vIMinRepR3_2, vIMinRepR3_1)
            UCMTRL3.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR3, UCMTRL3.UCParam1)

            'check
            If bit4 = False Then
                UCMTRL3.UCParam1.CBMin.Checked = True
                UCMTRL3.UCParam1.TBMinDet.Enabled = True
                UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMin.Checked = False
                UCMTRL3.UCParam1.TBMinDet.Enabled = False
                UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            'RMaxDet
            vRMaxDetR3 = AgrupaHexValues(vRMaxDetR3_2, vRMaxDetR3_1)
            UCMTRL3.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRMaxDetR3, UCMTRL3.UCParam2)

            'RMaxRep
            vRMaxRepR3 = AgrupaHexValues(vRMaxRepR3_2, vRMaxRepR3_1)
            UCMTRL3.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRMaxRepR3, UCMTRL3.UCParam2)

            'check
            If bit32 = False Then
                UCMTRL3.UCParam2.CBMax.Checked = True
                UCMTRL3.UCParam2.TBMaxDet.Enabled = True
                UCMTRL3.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam2.CBMax.Checked = False
                UCMTRL3.UCParam2.TBMaxDet.Enabled = False
                UCMTRL3.UCParam2.TBMaxRep.Enabled = False
            End If

            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
        End If

    End Sub


#End Region

#Region "Controls visuals del formulari"

    ''' <summary>
    ''' Inverse of AplicaValors: writes the controls into Valors from index 1 in the same order
    ''' AplicaValors reads them, with EmplenaValorsTB and emplenaValorsTB_TMR called where
    ''' AplicaValors reads the multi-byte pairs. Both entraEnEdicio and the save and send paths call
    ''' it, so any layout change must be made in both methods together.
    ''' </summary>
    Public Sub emplenaValors()

        ' ReDim without Preserve discards earlier contents, so every slot starts at its default
        ' value, which the Or-only writes such as the offset sign byte rely on.
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))

        idxV = 1

        'Valors maxims del historic
        EmplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        ' Historic values go where AplicaValors reads vHistMaxI and vHistMaxR, scaled by relay 1's
        ' two parameters as on display.
        EmplenaValorsTB(UCHist.TBHist2.Text, UCMTRL1.UCParam2)

        'Constant d'ingenieria
        emplenaValorsTB(UCInfoGral.TBInf1.Text, 1, 1, 0)

        'Offset
        emplenaValorsTB(UCInfoGral.TBInf2.Text.Substring(1), UCMTRL1.UCParam1)

        'valors 420
        If es420(NodeActiu) = True Then

            ' Selection 0 writes the current pair from the text boxes and flag 6; otherwise the
            ' stored vI4mA/vI20mA go back through their display form. Selection 1 does the same
            ' for the IR pair with flag 5. Any other index writes both stored pairs and keeps the
            ' vFlagLlC loaded by AplicaValors.
            If UC420.CMBSel420.SelectedIndex = 0 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                vFlagLlC = 6
            Else
                EmplenaValorsTB(AdaptaValorsVisualitzacio(vI4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                EmplenaValorsTB(AdaptaValorsVisualitzacio(vI20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If

            If UC420.CMBSel420.SelectedIndex = 1 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                vFlagLlC = 5
            Else
                EmplenaValorsTB(AdaptaValorsVisualitzacio(vIR4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                EmplenaValorsTB(AdaptaValorsVisualitzacio(vIR20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End If
            Valors(idxV) = vFlagLlC
            idxV = idxV + 1

        End If
        'Node

        Valors(idxV) = UCInfoGral.txtNode.Text
        idxV = idxV + 1

        'Idioma (01) + Bloqueig patalla(00) + Display (01)
        Valors(idxV) = 0
        ' Language in bits 0-1, lock in bit 2, screen from bit 3: language 1, lock 1, screen 5
        ' gives 1 Or 4 Or 40 = 45, which AplicaValors decodes back to the same indexes.
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)
        idxV = idxV + 1

        'Refrescament llaç de corrent
        Valors(idxV) = 0
        ' Refresh index * 4 and, on 420 devices, selection * 16 share one byte; refresh 1 with
        ' selection 1 gives 4 Or 16 = 20.
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)
        If es420(NodeActiu) = True Then Valors(idxV) = Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * 16)
        idxV = idxV + 1

        ' Newer firmware writes a magnitude byte and a unit byte, with magnitude from CMBInf6 only
        ' from the FW limit on and otherwise the value read earlier; older firmware writes only
        ' the stored magnitude and encodes the unit in address bytes at the end.
        If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then

            'Magnitud
            If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                Valors(idxV) = UCInfoGral.CMBInf6.SelectedIndex
            Else
                Valors(idxV) = vMagVar
            End If

            idxV = idxV + 1

            'Unitat tensió reposo
            Valors(idxV) = UCInfoGral.CMBInf4.SelectedIndex * 1
            idxV = idxV + 1
        Else
            'Magnitud
            Valors(idxV) = vMagVar
            idxV = idxV + 1
        End If

        'Signe i unitat de les tensions de Setpoint i reset + desfase del LAC
        If (UCInfoGral.TBInf2.Text.Substring(0, 1) = "-") Then
            ' The sign comes from the first character of TBInf2, which AplicaValors set to + or -;
            ' CMBInf5.SelectedIndex * 4 fills bits 2-3, so "-" with index 1 gives 1 Or 4 = 5.
            Valors(idxV) = Valors(idxV) Or &H1
        End If
        'Unitat tensió de Setpoint i reset
        Valors(idxV) = Valors(idxV) Or (UCInfoGral.CMBInf5.SelectedIndex * 4)

        idxV = idxV + 1

        'Emplenament del modeTreball del relé 1
        If NumReles(NodeActiu) > 0 Then
            ' Called where AplicaValors reads the detection and reset time pairs, ahead of the two
            ' configuration bytes.
            emplenaValorsTB_TMR(UCTRL1, True)

            'Temps
            Valors(idxV) = 0
            ' Configuration byte 1 packs the timing combos: MDet index in bit 0, GDet * 2 in bits
            ' 1-2, MRep * 8 in bit 3, GRep * 16 in bits 4-5, AlR * 64 and StR * 128. MDet 1, GDet
            ' 1, MRep 0, GRep 1 gives 1 Or 2 Or 16 = 19, which AplicaValors decodes back to the
            ' same combos.
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1

            'Intensitat i Resistència
            Valors(idxV) = 0
            ' Configuration byte 2 stores disabled flags: 1 when no parameter of the relay is
            ' active, 2, 4 and 32 for a cleared current max, current min or second-parameter max.
            ' With only current max ticked the byte is 4 Or 32 = 36.
            If algunParamActiu(1) = False Then Valors(idxV) = Valors(idxV) Or 1
            If UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL1.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 32 'Original más usual

            idxV = idxV + 1

            ' The six thresholds follow in the order AplicaValors reads them: current max det/rep,
            ' current min det/rep, second-parameter max det/rep.
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)

            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)

            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)

            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)

            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxDet.Text, UCMTRL1.UCParam2)

            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxRep.Text, UCMTRL1.UCParam2)
        End If

        'Emplenament del modeTreball del relé 2
        If NumReles(NodeActiu) > 1 Then
            ' Relay 2 is packed exactly like relay 1.
            emplenaValorsTB_TMR(UCTRL2, True)


            'Temps
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1

            'Intensitat i Resistència
            Valors(idxV) = 0
            If algunParamActiu(2) = False Then Valors(idxV) = Valors(idxV) Or 1
            If UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL2.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 32 'Original més usual

            idxV = idxV + 1

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)

            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)

            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)

            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxDet.Text, UCMTRL2.UCParam2)

            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxRep.Text, UCMTRL2.UCParam2)

        End If
        'Emplenament del modeTreball del relé 3
        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 is packed exactly like relay 1.
            emplenaValorsTB_TMR(UCTRL3, True)


            'Temps
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1

            'Intensitat i Resistència
            Valors(idxV) = 0
            If algunParamActiu(3) = False Then Valors(idxV) = Valors(idxV) Or 1
            If UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL3.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 32 'Original més usual

            idxV = idxV + 1

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)

            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)

            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)

            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxDet.Text, UCMTRL3.UCParam2)

            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxRep.Text, UCMTRL3.UCParam2)

        End If

        ' Older firmware only: the unit goes out as the address pair matching CMBInf4 item 0, 1 or
        ' 2, _1 then _2 as AplicaValors reads them, followed by the text address pair. With a
        ' SelectedIndex outside 0-2 no unit bytes are written, so that text pair lands two slots
        ' earlier.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then
            Select Case Me.UCInfoGral.CMBInf4.SelectedIndex
                Case 0
                    Valors(idxV) = SAD_AddUnitIntmAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                    Valors(idxV) = SAD_AddUnitIntmAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                Case 1

                    Valors(idxV) = SAD_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                    Valors(idxV) = SAD_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                Case 2

                    Valors(idxV) = SAD_AddUnitIntKAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                    Valors(idxV) = SAD_AddUnitIntKAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

            End Select

            Valors(idxV) = SAD_AddTxtIntensitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
            idxV = idxV + 1

            Valors(idxV) = SAD_AddTxtIntensitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
            idxV = idxV + 1

        End If


    End Sub

    ''' <summary>
    ''' Sets menu enablement from fPresent: 6 disables save, save-as, recover from file, edit and
    ''' send; 4 disables device retrieval, send and the inspector; other states enable them. File,
    ''' edit, comms and close are re-enabled first, undoing deshabilitaMenuLocal, except that state
    ''' 6 turns edit off again.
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
    ''' Used during device transfers together with the main form's input lock; controlMenusDev
    ''' restores these menus afterwards.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' With advice True and unsaved parameters the user chooses: Yes saves first and aborts if the
    ''' save did not succeed, Cancel aborts, No discards. The read loop then retries RecuperaDades
    ''' while intents stays below 4, leaving early only on 0.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)

        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                Select Case MsgBox(msg(115) & vbNewLine & vbNewLine & msg(116), _
                MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Yes
                        saveSpecificFile(Me.FileName)
                        If fSalvat(NodeActiu) = False Then Exit Sub
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        Inici.fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        intents = 0

        Do While intents < 4

            Select Case RecuperaDades(False)

                Case 0 'tot correcte
                    Exit Do
                Case 1 'error de CRC
                Case 2 'error de command 
                Case 3 'error de time out
                Case 4 'error de comunicacions
                Case 5 'port tancat
                Case 6 'port ocupat
            End Select

        Loop

        ' On success the retrieved model and version go to NouFormulari with state 3. On failure
        ' fPresent becomes 6 and fSalvat True, so the close check does not prompt to save data
        ' that never arrived.
        If intents < 4 Then
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102))
        End If

        Me.Cursor = Cursors.Default

        ' Input is unlocked and toolbar and menus recomputed on both paths, so a state 6 set on
        ' failure shows in the menus.
        Inici.fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()
    End Sub
    ''' <summary>
    ''' Validates first and shows the collected errors instead of sending; after the user confirms,
    ''' the controls are packed into Valors and EnviaDades is retried with the RAM length for this
    ''' model and version. Results 1-8 repeat the attempt until intents reaches 4.
    ''' </summary>
    Public Sub sendDadesToDevice()
        If VerificaNewDades() = False Then

            presentaErrorsEdicio(True)
            Return

        End If

        Select Case MsgBox(msg(121), MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes
                Me.Cursor = Cursors.WaitCursor

                Inici.fPrincipal.desHabilitaControlsEntrada(True)
                deshabilitaMenuLocal()

                emplenaValors()

                intents = 0

                Do While intents < 4

                    Select Case CInt(EnviaDades(TSAD_TX, _
                    extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)))

                        Case 0 'tot correcte
                            Exit Do
                        Case 1 'error de CRC
                        Case 2 'error de command 
                        Case 3 'error de time out
                        Case 4 'error de comunicacions
                        Case 5 'port tancat
                        Case 6 'port ocupat
                        Case 7 'verify 1
                        Case 8 'verify 2
                    End Select

                Loop

                ' After a successful send the controls are rebuilt from the packed Valors with the
                ' version box untouched, so the display shows the values as decoded from the sent
                ' layout.
                If intents < 4 Then
                    AplicaValors(False)
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox(Idiomes.msg(102))
                End If
                Me.Cursor = Cursors.Default

                Inici.fPrincipal.desHabilitaControlsEntrada(False)

                controlMenusDev()
        End Select
    End Sub

    ''' <summary>
    ''' Validates, packs Valors and passes the given name to savefile; MnuGuardar passes the current
    ''' FileName and MnuGuardarCom passes Nothing. Callers such as SAD_Closing and
    ''' RecuperaDadesFromDevice test fSalvat afterwards to learn whether the save worked.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)

        If VerificaNewDades() = False Then

            presentaErrorsEdicio(True)
            Return

        End If

        emplenaValors()

        Dim tmpStr As String = savefile(str)
        ' In VB string comparison Nothing equals the empty string, so an empty result also leaves
        ' fSalvat and the title unchanged.
        If tmpStr <> Nothing Then
            fSalvat(NodeActiu) = True
            FileName = tmpStr
            modTreeViewNode(FileName, modConstants.NodeActiu)
        End If

    End Sub
#End Region

#Region "Selecció de controls"
    ''' <summary>
    ''' UCParam1 is set up as a max/min parameter and UCParam2 as max-only, matching the checkboxes
    ''' that algunParamActiu and the configuration byte 2 bits use; nParams is 2 on each relay
    ''' before the shared loader runs.
    ''' </summary>
    Public Sub carregaTabMTreball()


        UCMTRL1.UCParam1.paramMxMn = True
        UCMTRL1.UCParam2.paramMxMn = False

        UCMTRL1.nParams = 2

        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.UCParam2.paramMxMn = False

        UCMTRL2.nParams = 2

        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.UCParam2.paramMxMn = False

        UCMTRL3.nParams = 2

        General.carregaTabMTreballGral(Me.UCMTRL1, Me.UCMTRL2, Me.UCMTRL3)
    End Sub
    ''' <summary>
    ''' The user controls are loaded before the language change and TextesCaixes. The language list
    ''' is rebuilt with exactly four items because AplicaValors indexes it with vIdBlPant Mod 4,
    ''' always 0-3. Comms are disabled when vMFuncionament is MF_OFFLINE or fromLoad is True.
    ''' </summary>
    Public Sub LoadInstancia()

        UCInfoGral.carregaUserControl()

        General.carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)

        carregaTabMTreball()

        General.carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()


        Idiomes.canviIdiomaFormulari("SAD", modConstants.Idioma, modConstants.NodeActiu)
        TextesCaixes()


        UCInterf.CMBIdioma.Items.Clear()
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(modConstants.QuartIdioma(modConstants.NodeActiu))


        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        'Routin dels-relés del cec
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ' Models whose fourth character is Q or U, in either case, get extra handling from
            ' modCtrlCec.
            modCtrlCec.ctrlOpAparellCec(Me)
        End If

        Dim i As Integer
        ' Every tab except TPLog starts disabled until editing begins; TPLog is enabled only when
        ' fPresent is 1, 2 or 3.
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
                Continue For
            End If
            'activem el cursor del que estamos visualitzant en caso de que corresponda
            If fPresent(NodeActiu) = 1 Or _
            fPresent(NodeActiu) = 2 Or _
            fPresent(NodeActiu) = 3 Then
                Me.TabControl.TabPages(i).Enabled = True
            Else
                Me.TabControl.TabPages(i).Enabled = False
            End If
        Next

    End Sub

#End Region

#Region "Entrada i sortida de la modificació de les dades del formulari"

    ''' <summary>
    ''' Marks the node unsaved and packs the current controls into Valors; that snapshot is what
    ''' surtDeEdicio(False) restores through AplicaValors on cancel. Editable tabs are enabled and
    ''' TPLog disabled while editing.
    ''' </summary>
    Public Sub entraEnEdicio()
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True
        fSalvat(NodeActiu) = False

        emplenaValors()

        'Habilitem totes les TP excepte la de log
        Dim i As Integer
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = True
            Else
                Me.TabControl.TabPages(i).Enabled = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' Cancel reloads the controls from the Valors snapshot and reruns each control's check to
    ''' refresh its state, ignoring the results; accept runs VerificaNewDades and returns False,
    ''' leaving editing open, if anything fails. When it goes on, the menus are restored, editable
    ''' tabs disabled and TPLog re-enabled only for fPresent 1, 2 or 3.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        'Si cancela cambios desenpleno los valores
        If aceptat = False Then
            AplicaValors(False)
            'Selecció del control de les dades del formulari
            UCInfoGral.controlValParametre(1)
            UCInfoGral.controlValParametre(2)
            UCInfoGral.controlValParametre(3)

            If es420(NodeActiu) = True Then
                Select Case UC420.CMBSel420.SelectedIndex
                    Case 0
                        UC420.controlValParametre(UCMTRL1.UCParam1, 0)

                    Case 1
                        UC420.controlValParametre(UCMTRL1.UCParam2, 0)

                End Select
            End If

            'Es canvien les dades del modeTreball del relé 1
            If NumReles(NodeActiu) > 0 Then
                UCMTRL1.controlValParametre()

                UCTRL1.controlValParametre(0)

            End If

            'Es canvien les dades del modeTreball del relé 2
            If NumReles(NodeActiu) > 1 Then
                UCMTRL2.controlValParametre()

                UCTRL2.controlValParametre(0)
            End If

            'Es canvien les dades del modeTreball del relé 3
            If NumReles(NodeActiu) > 2 Then

                UCMTRL3.controlValParametre()

                UCTRL3.controlValParametre(0)

            End If
        Else
            'Si aceptamos cambios los validamos
            If VerificaNewDades() = False Then
                Return False
            End If

        End If

        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        'Deshabilitem totes les TP excepte la de log
        Dim i As Integer
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next

        Return True
    End Function
#End Region

#Region "Esdeveniments dels controls"
    Private Sub mnuEnviarAparell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' Uses the model shown in LblModel, which AplicaValors sets from Model(NodeActiu).
        recuperarFitxer("SAD", Me.LblModel.Text)
    End Sub


    Private Sub MnuGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        saveSpecificFile(Nothing)
    End Sub


    Private Sub MnuTancar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        tanca()
    End Sub


    Private Sub mnuRecuperarAparell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        RecuperaDadesFromDevice(True)

    End Sub

    Private Sub MnuInspector_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Clearing the selection first makes SelectedIndexChanged fire for TPLog even when it was
        ' already the selected tab; the handler ignores the intermediate -1.
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = Me.TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' Skips the -1 selection set by MnuInspector_Click.
        If Me.TabControl.SelectedIndex = -1 Then Exit Sub
        tabControlChanges(Me.TabControl)

        ' The timing tab is recomputed each time it is shown because the enable checkboxes on the
        ' work-mode tab, read through algunParamActiu, may have changed since AplicaValors last
        ' presented it.
        If Me.TabControl.SelectedTab.Name = "TPTimer" Then
            If NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
            End If

            If NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
            End If

            If NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
            End If
        End If
    End Sub


#End Region

End Class
