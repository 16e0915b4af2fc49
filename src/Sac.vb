''' <summary>
''' Edits the configuration of one device node, with up to three relays, in a window whose contents
''' pass through the shared integer array Valors. AplicaValors reads Valors from index 1 through the
''' shared cursor idxV and fills the tabs' controls. emplenaValors walks the same order the other
''' way to rebuild Valors from the controls. Sending to the device and saving to file both run
''' VerificaNewDades and then emplenaValors before the transfer. Module-level state keyed by
''' NodeActiu (fPresent, fSalvat, NumReles, es420, Model) decides which blocks of Valors exist and
''' which menus and tabs are enabled.
''' </summary>
Public Class SAC

#Region "Variables"
    ' VARS COMUNICA AMB CEC
    'Ordre dels controls de UCInfoGral.controlValParametre
    Private Const CanviUnitats As Integer = 1
    ''' <summary>
    ''' These three indexes are handed to UCInfoGral.controlValParametre, in this order, by
    ''' VerificaNewDades and by the cancel path of surtDeEdicio. Each value must match the position
    ''' that method expects, so renumbering one here changes which control gets checked.
    ''' </summary>
    Private Const nValParamFE As Integer = 2
    Private Const nValParamOffset As Integer = 3
    ''' <summary>
    ''' Carried through unchanged: AplicaValors reads it from Valors and emplenaValors writes it
    ''' back at the same position, and no control of this form edits it.
    ''' </summary>
    Private vMagVar As Byte
    ''' <summary>
    ''' Scaling derived from the FE value in AplicaValors (through FE2CteIng_AC and FE2ndec, with
    ''' nDecCI below) and passed to selExtremsSegonsGama, which sets it on parameter 1 of each relay
    ''' when the gama is V10.
    ''' </summary>
    Public cteIng As Integer
    Public nDecCI As Integer
    Private vin_HMI1 As Integer
    Private vin_HMI2 As Integer
    Private vin_4ma1 As Integer
    Private vin_4ma2 As Integer
    Private vin_20ma1 As Integer
    Private vin_20ma2 As Integer
    ''' <summary>
    ''' Each public string here holds one 4-20 mA calibration value, built by AgrupaHexValues from
    ''' its _2 byte and its _1 byte, which AplicaValors reads from Valors in that order. The I, F
    ''' and CC pairs are the ones the UC420 selector shows at indexes 0, 1 and 2.
    ''' </summary>
    Public vI4mA As String
    Private vI4mA_1 As Byte
    Private vI4mA_2 As Byte
    Public vI20mA As String
    Private vI20mA_1 As Byte
    Private vI20mA_2 As Byte
    Public vF4mA As String
    Private vF4mA_1 As Byte
    Private vF4mA_2 As Byte
    Public vF20mA As String
    Private vF20mA_1 As Byte
    Private vF20mA_2 As Byte
    Public vCC4mA As String
    Private vCC4mA_1 As Byte
    Private vCC4mA_2 As Byte
    Public vCC20mA As String
    Private vCC20mA_1 As Byte
    Private vCC20mA_2 As Byte
    ''' <summary>
    ''' Grouped from vFE2 then vFE1 in AplicaValors, shown in UCInfoGral.TBInf1 with the arguments
    ''' 1, 1, 0 and used to derive cteIng and nDecCI.
    ''' </summary>
    Private vFE As String
    ''' <summary>
    ''' Declared Integer rather than Byte and read from Valors without CByte, so a slot above 255 is
    ''' kept as is, whereas the CByte reads used for the other bytes raise OverflowException on such
    ''' values.
    ''' </summary>
    Public vFE1 As Integer
    Public vFE2 As Integer
    Private vOffs As String
    Public vOFS1 As Integer
    Public vOFS2 As Integer
    ''' <summary>
    ''' Packed byte: bit 0 (value 1) is the offset sign, set meaning negative, and bits 2-3 (mask
    ''' 12) hold the CMBInf5 index.
    ''' </summary>
    Private vSigneOffs As Byte
    ''' <summary>
    ''' Read and written only when the node has the 4-20 mA option. emplenaValors sets it to 6, 5 or
    ''' 4 when the UC420 selector is at index 0, 1 or 2; with no selection it keeps the value last
    ''' read.
    ''' </summary>
    Private vFlagLlC As Byte


    ' PARAMETRES RELE 1
    Public vDetRetardadaR1 As Boolean
    ''' <summary>
    ''' The detection and reset delay flags of relay 1 are set in AplicaValors as the inverse of
    ''' bits 1 and 8 of its first config byte, so a cleared bit means delayed timing. They are then
    ''' passed to the timer-box helpers.
    ''' </summary>
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    ''' <summary>
    ''' The timer bytes are read from Valors in AplicaValors with _2 before _1, the detection pair
    ''' first and the reset pair second.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ''' <summary>
    ''' Threshold strings are built by AgrupaHexValues from their _2 and _1 bytes, which sit in
    ''' Valors as _2 then _1. For each quantity the order is detection then reset, max before min.
    ''' Current thresholds are formatted here with UCParam1 scaling, while frequency and CC strings
    ''' go to UCParam2 and UCParam3 unformatted.
    ''' </summary>
    Private vIMaxDetR1 As String
    Private vIMaxDetR1_2 As Byte
    Private vIMaxDetR1_1 As Byte
    Private vIMaxRepR1 As String
    Private vIMaxRepR1_2 As Byte
    Private vIMaxRepR1_1 As Byte
    Private vIMinDetR1 As String
    Private vIMinDetR1_2 As Byte
    Private vIMinDetR1_1 As Byte
    Private vIMinRepR1 As String
    Private vIMinRepR1_2 As Byte
    Private vIMinRepR1_1 As Byte
    Private vFMaxDetR1 As String
    Private vFMaxDetR1_1 As Byte
    Private vFMaxDetR1_2 As Byte
    Private vFMaxRepR1 As String
    Private vFMaxRepR1_1 As Byte
    Private vFMaxRepR1_2 As Byte
    Private vFMinDetR1 As String
    Private vFMinDetR1_1 As Byte
    Private vFMinDetR1_2 As Byte
    Private vFMinRepR1 As String
    Private vFMinRepR1_1 As Byte
    Private vFMinRepR1_2 As Byte
    Private vCCMaxDetR1_2 As Byte
    Private vCCMaxDetR1_1 As Byte
    Private vCCMaxDetR1 As String
    Private vCCMaxRepR1_2 As Byte
    Private vCCMaxRepR1_1 As Byte
    Private vCCMaxRepR1 As String

    ' PARAMETRES RELE 2
    Public vDetRetardadaR2 As Boolean
    ''' <summary>
    ''' Relay 2 uses the same field layout as relay 1; its block in Valors exists only when NumReles
    ''' is at least 2.
    ''' </summary>
    Public vRepRetardadaR2 As Boolean
    Public vTempDetecR2 As String
    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte
    Public vTempReposR2 As String
    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte
    Private vIMaxDetR2 As String
    Private vIMaxDetR2_2 As Byte
    Private vIMaxDetR2_1 As Byte
    Private vIMaxRepR2 As String
    Private vIMaxRepR2_2 As Byte
    Private vIMaxRepR2_1 As Byte
    Private vIMinDetR2 As String
    Private vIMinDetR2_2 As Byte
    Private vIMinDetR2_1 As Byte
    Private vIMinRepR2 As String
    Private vIMinRepR2_2 As Byte
    Private vIMinRepR2_1 As Byte
    Private vFMaxDetR2 As String
    Private vFMaxDetR2_1 As Byte
    Private vFMaxDetR2_2 As Byte
    Private vFMaxRepR2 As String
    Private vFMaxRepR2_1 As Byte
    Private vFMaxRepR2_2 As Byte
    Private vFMinDetR2 As String
    Private vFMinDetR2_1 As Byte
    Private vFMinDetR2_2 As Byte
    Private vFMinRepR2 As String
    Private vFMinRepR2_1 As Byte
    Private vFMinRepR2_2 As Byte
    Private vCCMaxDetR2_2 As Byte
    Private vCCMaxDetR2_1 As Byte
    Private vCCMaxDetR2 As String
    Private vCCMaxRepR2_2 As Byte
    Private vCCMaxRepR2_1 As Byte
    Private vCCMaxRepR2 As String

    ' PARAMETRES RELE 3
    Public vDetRetardadaR3 As Boolean
    ''' <summary>
    ''' Relay 3 fields are read and written only when NumReles is at least 3.
    ''' </summary>
    Public vRepRetardadaR3 As Boolean
    Public vTempDetecR3 As String
    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte
    Public vTempReposR3 As String
    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte
    Private vIMaxDetR3 As String
    Private vIMaxDetR3_2 As Byte
    Private vIMaxDetR3_1 As Byte
    Private vIMaxRepR3 As String
    Private vIMaxRepR3_2 As Byte
    Private vIMaxRepR3_1 As Byte
    Private vIMinDetR3 As String
    Private vIMinDetR3_2 As Byte
    Private vIMinDetR3_1 As Byte
    Private vIMinRepR3 As String
    Private vIMinRepR3_2 As Byte
    Private vIMinRepR3_1 As Byte
    Private vFMaxDetR3 As String
    Private vFMaxDetR3_1 As Byte
    Private vFMaxDetR3_2 As Byte
    Private vFMaxRepR3 As String
    Private vFMaxRepR3_1 As Byte
    Private vFMaxRepR3_2 As Byte
    Private vFMinDetR3 As String
    Private vFMinDetR3_1 As Byte
    Private vFMinDetR3_2 As Byte
    Private vFMinRepR3 As String
    Private vFMinRepR3_1 As Byte
    Private vFMinRepR3_2 As Byte
    Private vCCMaxDetR3_2 As Byte
    Private vCCMaxDetR3_1 As Byte
    Private vCCMaxDetR3 As String
    Private vCCMaxRepR3_2 As Byte
    Private vCCMaxRepR3_1 As Byte
    Private vCCMaxRepR3 As String

    ''' <summary>
    ''' Each MASC value is a single bit and each NOT_MASC is its bitwise complement (Not 2 = -3, Not
    ''' 32 = -33), so And with a NOT_MASC clears that bit. The bits match the second relay config
    ''' byte built in emplenaValors: 2 max current, 4 min current, 8 max frequency, 16 min
    ''' frequency, 32 max CC, each set when that check is cleared.
    ''' </summary>
    Public Const MASC_MAX_CURRENT As Integer = 2
    Public Const NOT_MASC_MAX_CURRENT As Integer = -3
    Public Const MASC_MIN_CURRENT As Integer = 4
    Public Const NOT_MASC_MIN_CURRENT As Integer = -5
    Public Const MASC_MAX_FREQ As Integer = 8
    Public Const NOT_MASC_MAX_FREQ As Integer = -9
    Public Const MASC_MIN_FREQ As Integer = 16
    Public Const NOT_MASC_MIN_FREQ As Integer = -17
    Public Const MASC_MAX_CCONT As Integer = 32
    Public Const NOT_MASC_MAX_CCONT As Integer = -33
    ''' <summary>
    ''' Passed as the first argument of modComunicacions.EnviaDades in sendDadesToDevice.
    ''' </summary>
    Public Const TSAC_TX As Integer = 500
#End Region

#Region " NOM FITXER "
    ''' <summary>
    ''' Backing store for FileName. saveSpecificFile sets it to the path returned by
    ''' General.savefile, and the failed-transfer paths set it to msg(18).
    ''' </summary>
    Private sFileName As String
    ''' <summary>
    ''' Window title captured in SAC_Load before FileName is first set, so the setter can rebuild
    ''' the title from the same base each time.
    ''' </summary>
    Private originalName As String

    ''' <summary>
    ''' Setting the property also rewrites the window title as originalName, a two-digit node number
    ''' and either msg(16) for an empty name or the file name without its folder and its last four
    ''' characters.
    ''' </summary>
    Public Property FileName() As String

        Get
            Return sFileName
        End Get

        Set(ByVal Value As String)
            Dim nomFitx As String

            sFileName = Value
            ' The displayed node number is NodeActiu + 1, zero-padded below 10: NodeActiu 4 gives
            ' "05:", NodeActiu 11 gives "12:".
            nomFitx = CStr(modConstants.NodeActiu + 1)

            If (modConstants.NodeActiu + 1) < 10 Then
                nomFitx = "0" + nomFitx
            End If
            nomFitx = nomFitx + ":"

            ' Whitespace-only names count as empty because of Trim.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & nomFitx & msg(16)
            Else
                Dim myFileName As String = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Takes the same substring again but drops its last four characters, so unit.sac
                ' (8 characters) becomes unit. A name shorter than four characters after the
                ' folder gives a negative length, for which Mid throws ArgumentException.
                myFileName = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(myFileName) - 4)

                Me.Text = originalName & " - " & nomFitx & myFileName
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Returns True when relay nRele has at least one of its five monitoring checks ticked: min or
    ''' max of parameters 1 and 2, or max of parameter 3. Any nRele other than 1, 2 or 3 returns
    ''' False. emplenaValors uses the result for bit 0 of the second config byte, and AplicaValors
    ''' passes it to TextesCaixesTempoRi.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim paramActiu As Boolean

        With Me
            Select Case nRele
                Case 1
                    '----------- UC MTRL Parametre 1
                    If (.UCMTRL1.UCParam1.CBMin.Checked = True) Or (.UCMTRL1.UCParam1.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 2
                    If (.UCMTRL1.UCParam2.CBMin.Checked = True) Or (.UCMTRL1.UCParam2.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 3
                    If (.UCMTRL1.UCParam3.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                Case 2
                    '----------- UC MTRL Parametre 1
                    If (.UCMTRL2.UCParam1.CBMin.Checked = True) Or (.UCMTRL2.UCParam1.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 2
                    If (.UCMTRL2.UCParam2.CBMin.Checked = True) Or (.UCMTRL2.UCParam2.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 3
                    If (.UCMTRL2.UCParam3.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                Case 3
                    '----------- UC MTRL Parametre 1
                    If (.UCMTRL3.UCParam1.CBMin.Checked = True) Or (.UCMTRL3.UCParam1.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 2
                    If (.UCMTRL3.UCParam2.CBMin.Checked = True) Or (.UCMTRL3.UCParam2.CBMax.Checked = True) Then
                        paramActiu = True
                    End If

                    '----------- UC MTRL Parametre 3
                    If (.UCMTRL3.UCParam3.CBMax.Checked = True) Then
                        paramActiu = True
                    End If
            End Select
        End With

        ' paramActiu starts False, so the result stays False unless some branch above set it.
        Return paramActiu

    End Function

#Region "FORM"

    ''' <summary>
    ''' Runs once when the form loads. The title base is stored and the title reset before the child
    ''' controls are loaded, and then the tab icons are taken from fPrincipal's image list by
    ''' positions 0 to 3.
    ''' </summary>
    Private Sub SAC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before the FileName assignment below, whose setter builds Me.Text from
        ' originalName.
        originalName = Me.Text
        FileName = ""

        modCtrlSize.adaptaSizeScreenForm(Me, False)
        ' Loads, translates and enables the tab controls; see LoadInstancia.
        LoadInstancia()

        TabControl.ImageList = fPrincipal.TPagImageList
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3

    End Sub

    ''' <summary>
    ''' Closing is guarded twice: first for an unsaved log, then for unsaved configuration. Cancel
    ''' in either prompt, or a save that leaves fSalvat False, sets e.Cancel and keeps the form
    ''' open. Only when the close goes ahead is this form removed and its tree node erased.
    ''' </summary>
    Private Sub SAC_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim res As MsgBoxResult

        ' Yes writes the log through UCLog.gravaLog before going on; No drops it.
        If Not UCLog.saved Then

            res = MsgBox(msg(149) & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel, msg(114))

            If res = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf res = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' saveAllFiles forces the answer for every closing form: 1 saves and 2 discards without
        ' asking. Otherwise the user is asked only if the node is unsaved. When it is saved, res
        ' keeps whatever the log prompt returned, or zero if there was none, and neither value
        ' triggers a save below.
        If modConstants.saveAllFiles = 1 Then
            res = MsgBoxResult.Yes
        ElseIf modConstants.saveAllFiles = 2 Then
            res = MsgBoxResult.No
        ElseIf Not modConstants.fSalvat(modConstants.NodeActiu) Then
            res = MsgBox(msg(115) & vbCrLf + vbCrLf + msg(116), MsgBoxStyle.YesNoCancel)
        End If

        If res = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        ' saveSpecificFile sets fSalvat only when validation passes and General.savefile returns a
        ' path, so checking it again after the call catches both invalid data and a cancelled
        ' save.
        If Not modConstants.fSalvat(modConstants.NodeActiu) Then
            If res = MsgBoxResult.Yes Then
                saveSpecificFile(FileName)
                If Not modConstants.fSalvat(modConstants.NodeActiu) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The active node index is copied before remFormulari runs, so eraseTreeViewNode gets the
        ' index this form had.
        Dim nNodeEsborrar As Integer
        nNodeEsborrar = modConstants.NodeActiu
        remFormulari()
        eraseTreeViewNode(nNodeEsborrar)

        ' In edit mode, selConfiguracioEdicio(False) runs after the form and its node are removed.
        If modConstants.modeEdicio = True Then
            selConfiguracioEdicio(False)
        End If

    End Sub

    ''' <summary>
    ''' Closing through Me.Close raises SAC_Closing, so the save prompts there still apply and may
    ''' keep the form open.
    ''' </summary>
    Public Sub tanca()
        Me.Close()
    End Sub

#End Region

#Region "Graella Extrems Min-Max"

    ''' <summary>
    ''' Sets the display range and scaling of each relay's three parameters when the active node's
    ''' gama is V10; for any other gama the parameters keep their previous settings. The history
    ''' grid scaling is copied from relay 1 in every case. AplicaValors calls this with the values
    ''' derived from FE.
    ''' </summary>
    Public Sub selExtremsSegonsGama(Optional ByVal pNDecCI As Integer = 0, Optional ByVal pCteIng As Integer = 16384)
        ' Gama(NodeActiu) is trimmed and upper-cased, so " v10 " also matches.
        Dim tmpStr As String = Trim(Gama(NodeActiu)).ToUpper

        If (tmpStr = "V10") Then
            UCMTRL1.UCParam1.nDec = pNDecCI
            UCMTRL1.UCParam1.cteIng = pCteIng

            ' Parameter 1's maximum is the FE text times exp10(pNDecCI) and its minimum one
            ' hundredth of that: with a product of 500 the range is 5 to 500. CInt throws if
            ' TBInf1 does not hold a number, so TBInf1 must be filled before this call, as
            ' AplicaValors does.
            UCMTRL1.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)
            UCMTRL1.UCParam1.vMin = (CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)) / 100

            ' Parameters 2 and 3 get fixed scaling regardless of FE: parameter 2 has one decimal,
            ' constant 3200 and range 430 to 700; parameter 3 has two decimals, constant 2048 and
            ' range 0 to 200.
            UCMTRL1.UCParam2.nDec = 1
            UCMTRL1.UCParam2.cteIng = 3200
            UCMTRL1.UCParam2.vMax = "700"
            UCMTRL1.UCParam2.vMin = "430"

            UCMTRL1.UCParam3.nDec = 2
            UCMTRL1.UCParam3.cteIng = 2048
            UCMTRL1.UCParam3.vMax = 200
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = pNDecCI
            UCMTRL2.UCParam1.cteIng = pCteIng

            UCMTRL2.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)
            UCMTRL2.UCParam1.vMin = (CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)) / 100

            UCMTRL2.UCParam2.nDec = 1
            UCMTRL2.UCParam2.cteIng = 3200
            UCMTRL2.UCParam2.vMax = "700"
            UCMTRL2.UCParam2.vMin = "430"

            UCMTRL2.UCParam3.nDec = 2
            UCMTRL2.UCParam3.cteIng = 2048
            UCMTRL2.UCParam3.vMax = 200
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = pNDecCI
            UCMTRL3.UCParam1.cteIng = pCteIng

            UCMTRL3.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)
            UCMTRL3.UCParam1.vMin = (CInt(UCInfoGral.TBInf1.Text) * General.exp10(pNDecCI)) / 100

            UCMTRL3.UCParam2.nDec = 1
            UCMTRL3.UCParam2.cteIng = 3200
            UCMTRL3.UCParam2.vMax = "700"
            UCMTRL3.UCParam2.vMin = "430"

            UCMTRL3.UCParam3.nDec = 2
            UCMTRL3.UCParam3.cteIng = 2048
            UCMTRL3.UCParam3.vMax = 200
            UCMTRL3.UCParam3.vMin = 0
        End If

        ' Actualitzar graella
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        ' The history grid has four columns but only three scalings, always taken from relay 1:
        ' column 1 uses parameter 1, columns 2 and 3 both use parameter 2, and column 4 uses
        ' parameter 3. emplenaValors writes TBHist2 and TBHist3 with the same parameter 2.
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec
        UCHist.cteIng2 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec2 = UCMTRL1.UCParam2.nDec
        UCHist.cteIng3 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec3 = UCMTRL1.UCParam2.nDec
        UCHist.cteIng4 = UCMTRL1.UCParam3.cteIng
        UCHist.nDec4 = UCMTRL1.UCParam3.nDec

    End Sub
#End Region

#Region "MODES"
    ''' <summary>
    ''' Reads the live values once for the display tab, retrying LogDades while intents is below 4.
    ''' intents is reset here but not incremented by this method, and the Case branches for codes 1
    ''' to 6 do nothing, so the loop ends only when LogDades returns 0 or intents reaches 4.
    ''' </summary>
    Public Sub log()
        Dim ret As Integer
        Dim i As Integer
        intents = 0

        While intents < 4
            ' Cridem la funció que llegeix de l'aparell
            ret = LogDades()

            Select Case ret
                Case 0
                    GoTo Sortir
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        End While

Sortir:
        ' intents below 4 means a reply was taken. ValorsLog holds three two-byte values from
        ' index 1, grouped with AgrupaHexValues, followed by one status byte at index 7.
        If intents < 4 Then
            ' Valors rebuts - operacions amb els valor rebuts: Formateig valors rebuts
            i = 1
            ' The first value is scaled with relay 1 parameter 1 settings, the second with the
            ' fixed arguments 2048, 16384.0 and 1, and the third with relay 1 parameter 2
            ' settings.
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), CByte(ValorsLog(i + 1))), UCMTRL1.UCParam1)
            i = i + 2
            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), CByte(ValorsLog(i + 1))), 2048, 16384.0, 1)
            i = i + 2
            UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), CByte(ValorsLog(i + 1))), UCMTRL1.UCParam2)
            i = i + 2
            ' Dec2Bin splits the status byte into the shared bit flags; the bits with values 8, 16
            ' and 32 become the states of relays 1, 2 and 3 on the display.
            Dec2Bin(ValorsLog(i))
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32

            ' A node left in state 6 by an earlier failed read is moved back to state 3 after a
            ' good read, with the title reset and the data marked unsaved.
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' On failure the node is put in state 6, the title shows msg(18), an error is shown
            ' and polling mode is switched off with its button image reset.
            FileName = msg(18)
            fPresent(NodeActiu) = 6

            Me.Cursor = Cursors.Default
            MsgBox(msg(102))

            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "VALORS VOLÀTILS"

    ''' <summary>
    ''' Refreshes the box texts of every child control; LoadInstancia calls it after the form's
    ''' language is applied.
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

#End Region

#Region " VALORS PERSISTENTS "
    ''' <summary>
    ''' Aplica els valors del vector Valors als controls corresponents
    ''' </summary>
    ''' <param name="prenVersio">Indica si el formulari és offline o conectat
    ''' True = offline , False = online</param>
    ''' <remarks></remarks>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)
        ' Model
        LblModel.Text = Model(NodeActiu)
        ' Versio
        If prenVersio = True Then
            ' The version is copied to the screen only when prenVersio is True; the post-send and
            ' cancel-edit paths pass False and keep the version box as it is.
            UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Valors is decoded strictly in sequence through the shared cursor idxV, starting at 1.
        ' The layout is four two-byte history values, the FE and offset pairs, a 13-byte 4-20 mA
        ' block if es420, six single bytes (node, language/lock/screen, refresh/selector, vMagVar,
        ' units, sign/range), then 26 bytes per relay up to NumReles. Any change to this order
        ' must be mirrored in emplenaValors, or every later field is read from the wrong slot.
        idxV = 1

        ' HISTÒRIC MÀXIM
        vHistMaxI_2 = CByte(Valors(idxV))
        ' Within each two-byte value the _2 byte comes first in Valors and is passed first to
        ' AgrupaHexValues.
        idxV += 1
        vHistMaxI_1 = CByte(Valors(idxV))
        idxV += 1
        vHistMaxF_2 = CByte(Valors(idxV))
        idxV += 1
        vHistMaxF_1 = CByte(Valors(idxV))
        idxV += 1
        vHistMinF_2 = CByte(Valors(idxV))
        idxV += 1
        vHistMinF_1 = CByte(Valors(idxV))
        idxV += 1
        ' vHistMaxCC
        vHistMaxCC_2 = CByte(Valors(idxV))
        idxV += 1
        vHistMaxCC_1 = CByte(Valors(idxV))
        idxV += 1

        'FE
        vFE2 = Valors(idxV)
        idxV += 1
        ' FE and offset bytes go into Integer fields without CByte, unlike the other bytes of this
        ' method.
        vFE1 = Valors(idxV)
        idxV += 1

        'OFFSET
        vOFS2 = Valors(idxV)
        idxV += 1
        vOFS1 = Valors(idxV)
        idxV += 1

        ' Without the 4-20 mA option these 13 slots are absent, and the node number follows the
        ' offset directly.
        If es420(NodeActiu) = True Then
            '4mA
            vI4mA_2 = CByte(Valors(idxV))
            idxV += 1
            vI4mA_1 = CByte(Valors(idxV))
            idxV += 1
            vI4mA = AgrupaHexValues(vI4mA_2, vI4mA_1)

            '20mA
            vI20mA_2 = CByte(Valors(idxV))
            idxV += 1
            vI20mA_1 = CByte(Valors(idxV))
            idxV += 1
            vI20mA = AgrupaHexValues(vI20mA_2, vI20mA_1)

            vF4mA_2 = CByte(Valors(idxV))
            idxV += 1
            vF4mA_1 = CByte(Valors(idxV))
            idxV += 1
            vF4mA = AgrupaHexValues(vF4mA_2, vF4mA_1)

            vF20mA_2 = CByte(Valors(idxV))
            idxV += 1
            vF20mA_1 = CByte(Valors(idxV))
            idxV += 1
            vF20mA = AgrupaHexValues(vF20mA_2, vF20mA_1)

            vCC4mA_2 = CByte(Valors(idxV))
            idxV += 1
            vCC4mA_1 = CByte(Valors(idxV))
            idxV += 1
            vCC4mA = AgrupaHexValues(vCC4mA_2, vCC4mA_1)

            vCC20mA_2 = CByte(Valors(idxV))
            idxV += 1
            vCC20mA_1 = CByte(Valors(idxV))
            idxV += 1
            vCC20mA = AgrupaHexValues(vCC20mA_2, vCC20mA_1)

            ' Flag byte closing the 4-20 mA block; emplenaValors writes it at the same place.
            vFlagLlC = CByte(Valors(idxV))
            idxV += 1
        End If

        vNode = CByte(Valors(idxV))
        idxV += 1
        ' The node address read from the data is also stored in nNode for the active node.
        nNode(NodeActiu) = vNode
        vIdBlPant = CByte(Valors(idxV))
        idxV += 1
        vAcReLlaç = CByte(Valors(idxV))
        idxV += 1
        ' vMagVar is only stored here; emplenaValors writes it back untouched.
        vMagVar = CByte(Valors(idxV))
        idxV += 1
        vUnitVar = CByte(Valors(idxV))
        idxV += 1
        vSigneOffs = CByte(Valors(idxV))
        idxV += 1

        If NumReles(NodeActiu) > 0 Then
            ' temporitzador retardat detecció R1
            vTempDetecR1_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR1_1 = CByte(Valors(idxV))
            idxV += 1

            ' temporitzador retardat repòs R1
            vTempReposR1_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR1_1 = CByte(Valors(idxV))
            idxV += 1

            ' The two config bytes are read _1 then _2, the opposite of the value pairs. _1 holds
            ' the delay, alarm and state settings; _2 holds the parameter disable bits.
            vConfigR1_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR1_2 = CByte(Valors(idxV))
            idxV += 1

            ' IMax R1
            vIMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1
            ' IMin R1
            vIMinDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR1_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMax R1
            vFMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMin R1
            vFMinDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR1_1 = CByte(Valors(idxV))
            idxV += 1
            ' CCMax R1
            vCCMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1
        End If

        ' Relay 2 block, present when NumReles is 2 or more, with the same 26-byte layout.
        If NumReles(NodeActiu) > 1 Then
            ' temporitzador retardat detecció R2
            vTempDetecR2_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR2_1 = CByte(Valors(idxV))
            idxV += 1

            ' temporitzador retardat repòs R2
            vTempReposR2_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR2_1 = CByte(Valors(idxV))
            idxV += 1

            vConfigR2_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR2_2 = CByte(Valors(idxV))
            idxV += 1

            ' IMax R2
            vIMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1
            ' IMin R2
            vIMinDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR2_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMax R2
            vFMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMin R2
            vFMinDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR2_1 = CByte(Valors(idxV))
            idxV += 1
            ' CCMax R2
            vCCMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1
        End If

        ' Relay 3 block, present when NumReles is 3 or more, with the same layout.
        If NumReles(NodeActiu) > 2 Then
            ' temporitzador retardat detecció R3
            vTempDetecR3_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR3_1 = CByte(Valors(idxV))
            idxV += 1

            ' temporitzador retardat repòs R3
            vTempReposR3_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR3_1 = CByte(Valors(idxV))
            idxV += 1

            vConfigR3_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR3_2 = CByte(Valors(idxV))
            idxV += 1

            ' IMax R3
            vIMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1
            ' IMin R3
            vIMinDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR3_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMax R3
            vFMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1
            ' FMin R3
            vFMinDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR3_1 = CByte(Valors(idxV))
            idxV += 1
            ' CCMax R3
            vCCMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1
        End If

        ' ***************************CONVERSIONS ****************************
        vFE = AgrupaHexValues(vFE2, vFE1)
        ' FE must be decoded and written to TBInf1 first: selExtremsSegonsGama reads TBInf1 and
        ' sets parameter 1 scaling, which every later AdaptaValorsVisualitzacio call with UCParam1
        ' depends on, including the offset and the current thresholds.
        UCInfoGral.TBInf1.Text = AdaptaValorsVisualitzacio(vFE, 1, 1, 0)
        cteIng = FE2CteIng_AC(vFE)
        nDecCI = FE2ndec(vFE)
        selExtremsSegonsGama(nDecCI, cteIng)

        ' History values are passed to UCHist as grouped strings; their scaling was copied into
        ' UCHist by selExtremsSegonsGama just above.
        vHistMaxI = AgrupaHexValues(vHistMaxI_2, vHistMaxI_1)
        UCHist.vHist1 = vHistMaxI
        vHistMaxF = AgrupaHexValues(vHistMaxF_2, vHistMaxF_1)
        UCHist.vHist2 = vHistMaxF
        vHistMinF = AgrupaHexValues(vHistMinF_2, vHistMinF_1)
        UCHist.vHist3 = vHistMinF
        vHistMaxCC = AgrupaHexValues(vHistMaxCC_2, vHistMaxCC_1)
        UCHist.vHist4 = vHistMaxCC

        ' The node box is disabled by default and re-enabled below only for models whose seventh
        ' character is 8.
        UCInfoGral.txtNode.Text = CStr(vNode)
        UCInfoGral.txtNode.Enabled = False
        vOffs = AgrupaHexValues(vOFS2, vOFS1)
        ' The offset magnitude is formatted with parameter 1 scaling, and its sign is added as a
        ' leading + or - from bit 0 of vSigneOffs. emplenaValors strips that character with
        ' Substring(1) and encodes it back into the same bit.
        UCInfoGral.TBInf2.Text = AdaptaValorsVisualitzacio(vOffs, UCMTRL1.UCParam1)

        If (vSigneOffs And 1) = 1 Then
            UCInfoGral.TBInf2.Text = "-" + UCInfoGral.TBInf2.Text
        Else
            UCInfoGral.TBInf2.Text = "+" + UCInfoGral.TBInf2.Text
        End If

        ' Model must be at least seven characters long with a numeric seventh character, otherwise
        ' Substring or CDbl throws.
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then
            UCInfoGral.txtNode.Enabled = True
        End If

        UCInterf.CMBIdioma.SelectedIndex = -1
        ' vIdBlPant packs three settings: language in bits 0-1 (Mod 4), lock in bit 2 (And 4) and
        ' screen in bits 3-6 (And 120, divided by 8). For example 45 gives language 1, lock 1 and
        ' screen 5. Mod 4 keeps the language index within the four items LoadInstancia adds.
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)
        ' vUnitVar is used directly as the item index, so it must be below the number of items in
        ' CMBInf4.
        UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(vUnitVar)

        If es420(NodeActiu) = True Then
            UC420.Lbl4mA.Text = msg(75) + "- 4mA"
            UC420.Lbl20mA.Text = msg(75) + "- 20mA"
        End If

        ' The display unit label follows the unit just selected.
        UCDisplay.LblUnit01.Text = UCInfoGral.CMBInf4.Text

        ' CMBInf5's items are rebuilt on every call in the order matching bits 2-3 of vSigneOffs:
        ' index 0 is 100mV, 1 is 60mV, 2 is 50mV. For example vSigneOffs 9 gives (9 And 12) / 4 =
        ' 2, so 50mV, plus a minus sign from bit 0. A value of 3 in those bits has no item.
        UCInfoGral.CMBInf5.Items.Clear()
        UCInfoGral.CMBInf5.Items.Add("100mV")
        UCInfoGral.CMBInf5.Items.Add("60mV")
        UCInfoGral.CMBInf5.Items.Add("50mV")
        UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items(Int((vSigneOffs And 12) / 4))
        UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        ' (vIdBlPant And 4) is 0 or 4, so the division is exact without Int.
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items((vIdBlPant And 4) / 4)
        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items(Int((vIdBlPant And 120) / 8))
        ' Refresh is bits 2-3 of vAcReLlaç and the 4-20 mA selector is its upper nibble, the
        ' inverse of emplenaValors's refresh * 4 Or selector * 16. For example 36 gives refresh 1
        ' and selector 2.
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items(Int((vAcReLlaç And 12) / 4))

        If es420(NodeActiu) = True Then
            UC420.CMBSel420.Text = UC420.CMBSel420.Items(Int(vAcReLlaç / 16))
            Select Case Int(vAcReLlaç / 16)
                Case 0
                    UC420.v4mA = vI4mA
                    UC420.v20mA = vI20mA
                Case 1 ' Fitorament
                    UC420.v4mA = vF4mA
                    UC420.v20mA = vF20mA
                Case 2 ' CC
                    UC420.v4mA = vCC4mA
                    UC420.v20mA = vCC20mA
            End Select
        End If

        If NumReles(NodeActiu) > 0 Then
            ' Dec2Bin sets the shared flags bit1 to bit128 from one byte, so they must be used
            ' before the next Dec2Bin call replaces them. In this first config byte, bit 1 is the
            ' CMBMDet index, bits 2 and 4 the CMBGDet index, bit 8 CMBMRep, bits 16 and 32
            ' CMBGRep, bit 64 CMBAlR and bit 128 CMBStR, as packed by emplenaValors.
            Dec2Bin(vConfigR1_1)

            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8

            ' Retardat R1
            If (bit2 = False) And (bit4 = False) Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(0)
            End If
            ' Each two-bit range picks item 0, 1 or 2. With both bits set (index 3) none of the
            ' three tests matches and the combo keeps its previous text; the same holds for the
            ' reset range below.
            If (bit2 = True) And (bit4 = False) Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(1)
            End If
            If (bit2 = False) And (bit4 = True) Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(2)
            End If
            'Repos Retardat R1
            If bit16 = False And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(2)
            End If

            ' ActRL1
            If bit64 = False Then
                ' Bits 64 and 128 choose item 1 or item 0 of relay 1's alarm and state combos.
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(1)
            End If

            ' StRL1
            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(0)
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(1)
            End If

            ' PARAMETRES R1
            Dec2Bin(vConfigR1_2)
            ' IMax
            vIMaxDetR1 = AgrupaHexValues(vIMaxDetR1_2, vIMaxDetR1_1)
            ' From here, bit2 to bit32 refer to the second config byte. A set bit disables that
            ' threshold, so a cleared bit ticks the check and enables both of its boxes. Current
            ' thresholds are formatted here with parameter 1 scaling.
            UCMTRL1.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR1, UCMTRL1.UCParam1)
            vIMaxRepR1 = AgrupaHexValues(vIMaxRepR1_2, vIMaxRepR1_1)
            UCMTRL1.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR1, UCMTRL1.UCParam1)
            If bit2 = False Then
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If
            ' IMin
            vIMinDetR1 = AgrupaHexValues(vIMinDetR1_2, vIMinDetR1_1)
            UCMTRL1.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR1, UCMTRL1.UCParam1)
            vIMinRepR1 = AgrupaHexValues(vIMinRepR1_2, vIMinRepR1_1)
            UCMTRL1.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR1, UCMTRL1.UCParam1)
            If bit4 = False Then
                UCMTRL1.UCParam1.CBMin.Checked = True
                UCMTRL1.UCParam1.TBMinDet.Enabled = True
                UCMTRL1.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMin.Checked = False
                UCMTRL1.UCParam1.TBMinDet.Enabled = False
                UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If
            ' FMax
            vFMaxDetR1 = AgrupaHexValues(vFMaxDetR1_2, vFMaxDetR1_1)
            ' Frequency and CC thresholds are handed to UCParam2 and UCParam3 as grouped strings
            ' instead of being formatted here.
            UCMTRL1.UCParam2.vMaxDet = vFMaxDetR1
            vFMaxRepR1 = AgrupaHexValues(vFMaxRepR1_2, vFMaxRepR1_1)
            UCMTRL1.UCParam2.vMaxRep = vFMaxRepR1
            If bit8 = False Then
                UCMTRL1.UCParam2.CBMax.Checked = True
                UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam2.CBMax.Checked = False
                UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                UCMTRL1.UCParam2.TBMaxRep.Enabled = False
            End If
            ' FMin
            vFMinDetR1 = AgrupaHexValues(vFMinDetR1_2, vFMinDetR1_1)
            UCMTRL1.UCParam2.vMinDet = vFMinDetR1
            vFMinRepR1 = AgrupaHexValues(vFMinRepR1_2, vFMinRepR1_1)
            UCMTRL1.UCParam2.vMinRep = vFMinRepR1
            If bit16 = False Then
                UCMTRL1.UCParam2.CBMin.Checked = True
                UCMTRL1.UCParam2.TBMinDet.Enabled = True
                UCMTRL1.UCParam2.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam2.CBMin.Checked = False
                UCMTRL1.UCParam2.TBMinDet.Enabled = False
                UCMTRL1.UCParam2.TBMinRep.Enabled = False
            End If
            ' CCMax
            vCCMaxDetR1 = AgrupaHexValues(vCCMaxDetR1_2, vCCMaxDetR1_1)
            UCMTRL1.UCParam3.vMaxDet = vCCMaxDetR1
            vCCMaxRepR1 = AgrupaHexValues(vCCMaxRepR1_2, vCCMaxRepR1_1)
            UCMTRL1.UCParam3.vMaxRep = vCCMaxRepR1
            If bit32 = False Then
                UCMTRL1.UCParam3.CBMax.Checked = True
                UCMTRL1.UCParam3.TBMaxDet.Enabled = True
                UCMTRL1.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam3.CBMax.Checked = False
                UCMTRL1.UCParam3.TBMaxDet.Enabled = False
                UCMTRL1.UCParam3.TBMaxRep.Enabled = False
            End If

            ' Temporitzadors R1
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, Me.algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            ' TextesCaixesTempoRi, just above, runs after every check of this relay is set because
            ' algunParamActiu reads those checks. The two Analisi calls then apply the delay flags
            ' to the detection and reset boxes.
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
        End If

        ' Relay 2 repeats relay 1's decoding on its own controls.
        If NumReles(NodeActiu) > 1 Then
            Dec2Bin(vConfigR2_1)

            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

            ' Retardat R2
            If (bit2 = False) And (bit4 = False) Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(0)
            End If
            If (bit2 = True) And (bit4 = False) Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(1)
            End If
            If (bit2 = False) And (bit4 = True) Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(2)
            End If

            ' Repos Retardat R2
            If bit16 = False And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(2)
            End If

            ' ActRL2
            If bit64 = False Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(1)
            End If

            ' StRL2
            If bit128 = False Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(0)
            Else
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(1)
            End If

            ' PARAMETRES R2
            Dec2Bin(vConfigR2_2)
            ' IMax
            vIMaxDetR2 = AgrupaHexValues(vIMaxDetR2_2, vIMaxDetR2_1)
            UCMTRL2.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR2, UCMTRL2.UCParam1)
            vIMaxRepR2 = AgrupaHexValues(vIMaxRepR2_2, vIMaxRepR2_1)
            UCMTRL2.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR2, UCMTRL2.UCParam1)
            If bit2 = False Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If
            ' IMin
            vIMinDetR2 = AgrupaHexValues(vIMinDetR2_2, vIMinDetR2_1)
            UCMTRL2.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR2, UCMTRL2.UCParam1)
            vIMinRepR2 = AgrupaHexValues(vIMinRepR2_2, vIMinRepR2_1)
            UCMTRL2.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR2, UCMTRL2.UCParam1)
            If bit4 = False Then
                UCMTRL2.UCParam1.CBMin.Checked = True
                UCMTRL2.UCParam1.TBMinDet.Enabled = True
                UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMin.Checked = False
                UCMTRL2.UCParam1.TBMinDet.Enabled = False
                UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If
            ' FMax
            vFMaxDetR2 = AgrupaHexValues(vFMaxDetR2_2, vFMaxDetR2_1)
            UCMTRL2.UCParam2.vMaxDet = vFMaxDetR2
            vFMaxRepR2 = AgrupaHexValues(vFMaxRepR2_2, vFMaxRepR2_1)
            UCMTRL2.UCParam2.vMaxRep = vFMaxRepR2
            If bit8 = False Then
                UCMTRL2.UCParam2.CBMax.Checked = True
                UCMTRL2.UCParam2.TBMaxDet.Enabled = True
                UCMTRL2.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam2.CBMax.Checked = False
                UCMTRL2.UCParam2.TBMaxDet.Enabled = False
                UCMTRL2.UCParam2.TBMaxRep.Enabled = False
            End If
            ' FMin
            vFMinDetR2 = AgrupaHexValues(vFMinDetR2_2, vFMinDetR2_1)
            UCMTRL2.UCParam2.vMinDet = vFMinDetR2
            vFMinRepR2 = AgrupaHexValues(vFMinRepR2_2, vFMinRepR2_1)
            UCMTRL2.UCParam2.vMinRep = vFMinRepR2
            If bit16 = False Then
                UCMTRL2.UCParam2.CBMin.Checked = True
                UCMTRL2.UCParam2.TBMinDet.Enabled = True
                UCMTRL2.UCParam2.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam2.CBMin.Checked = False
                UCMTRL2.UCParam2.TBMinDet.Enabled = False
                UCMTRL2.UCParam2.TBMinRep.Enabled = False
            End If
            ' CCMax
            vCCMaxDetR2 = AgrupaHexValues(vCCMaxDetR2_2, vCCMaxDetR2_1)
            UCMTRL2.UCParam3.vMaxDet = vCCMaxDetR2
            vCCMaxRepR2 = AgrupaHexValues(vCCMaxRepR2_2, vCCMaxRepR2_1)
            UCMTRL2.UCParam3.vMaxRep = vCCMaxRepR2
            If bit32 = False Then
                UCMTRL2.UCParam3.CBMax.Checked = True
                UCMTRL2.UCParam3.TBMaxDet.Enabled = True
                UCMTRL2.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam3.CBMax.Checked = False
                UCMTRL2.UCParam3.TBMaxDet.Enabled = False
                UCMTRL2.UCParam3.TBMaxRep.Enabled = False
            End If

            ' Temporitzadors R2
            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, Me.algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
        End If

        ' Relay 3 repeats the same decoding on its own controls.
        If NumReles(NodeActiu) > 2 Then
            Dec2Bin(vConfigR3_1)

            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8

            ' Retardat R3
            If (bit2 = False) And (bit4 = False) Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(0)
            End If
            If (bit2 = True) And (bit4 = False) Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(1)
            End If
            If (bit2 = False) And (bit4 = True) Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(2)
            End If
            'Repos Retardat R3
            If bit16 = False And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(2)
            End If

            ' ActRL3
            If bit64 = False Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(1)
            End If

            ' StRL3
            If bit128 = False Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(0)
            Else
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(1)
            End If

            ' PARAMETRES R3
            Dec2Bin(vConfigR3_2)
            ' IMax
            vIMaxDetR3 = AgrupaHexValues(vIMaxDetR3_2, vIMaxDetR3_1)
            UCMTRL3.UCParam1.TBMaxDet.Text = AdaptaValorsVisualitzacio(vIMaxDetR3, UCMTRL3.UCParam1)
            vIMaxRepR3 = AgrupaHexValues(vIMaxRepR3_2, vIMaxRepR3_1)
            UCMTRL3.UCParam1.TBMaxRep.Text = AdaptaValorsVisualitzacio(vIMaxRepR3, UCMTRL3.UCParam1)
            If bit2 = False Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If
            ' IMin
            vIMinDetR3 = AgrupaHexValues(vIMinDetR3_2, vIMinDetR3_1)
            UCMTRL3.UCParam1.TBMinDet.Text = AdaptaValorsVisualitzacio(vIMinDetR3, UCMTRL3.UCParam1)
            vIMinRepR3 = AgrupaHexValues(vIMinRepR3_2, vIMinRepR3_1)
            UCMTRL3.UCParam1.TBMinRep.Text = AdaptaValorsVisualitzacio(vIMinRepR3, UCMTRL3.UCParam1)
            If bit4 = False Then
                UCMTRL3.UCParam1.CBMin.Checked = True
                UCMTRL3.UCParam1.TBMinDet.Enabled = True
                UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMin.Checked = False
                UCMTRL3.UCParam1.TBMinDet.Enabled = False
                UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If
            ' FMax
            vFMaxDetR3 = AgrupaHexValues(vFMaxDetR3_2, vFMaxDetR3_1)
            UCMTRL3.UCParam2.vMaxDet = vFMaxDetR3
            vFMaxRepR3 = AgrupaHexValues(vFMaxRepR3_2, vFMaxRepR3_1)
            UCMTRL3.UCParam2.vMaxRep = vFMaxRepR3
            If bit8 = False Then
                UCMTRL3.UCParam2.CBMax.Checked = True
                UCMTRL3.UCParam2.TBMaxDet.Enabled = True
                UCMTRL3.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam2.CBMax.Checked = False
                UCMTRL3.UCParam2.TBMaxDet.Enabled = False
                UCMTRL3.UCParam2.TBMaxRep.Enabled = False
            End If
            ' FMin
            vFMinDetR3 = AgrupaHexValues(vFMinDetR3_2, vFMinDetR3_1)
            UCMTRL3.UCParam2.vMinDet = vFMinDetR3
            vFMinRepR3 = AgrupaHexValues(vFMinRepR3_2, vFMinRepR3_1)
            UCMTRL3.UCParam2.vMinRep = vFMinRepR3
            If bit16 = False Then
                UCMTRL3.UCParam2.CBMin.Checked = True
                UCMTRL3.UCParam2.TBMinDet.Enabled = True
                UCMTRL3.UCParam2.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam2.CBMin.Checked = False
                UCMTRL3.UCParam2.TBMinDet.Enabled = False
                UCMTRL3.UCParam2.TBMinRep.Enabled = False
            End If
            ' CCMax
            vCCMaxDetR3 = AgrupaHexValues(vCCMaxDetR3_2, vCCMaxDetR3_1)
            UCMTRL3.UCParam3.vMaxDet = vCCMaxDetR3
            vCCMaxRepR3 = AgrupaHexValues(vCCMaxRepR3_2, vCCMaxRepR3_1)
            UCMTRL3.UCParam3.vMaxRep = vCCMaxRepR3
            If bit32 = False Then
                UCMTRL3.UCParam3.CBMax.Checked = True
                UCMTRL3.UCParam3.TBMaxDet.Enabled = True
                UCMTRL3.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam3.CBMax.Checked = False
                UCMTRL3.UCParam3.TBMaxDet.Enabled = False
                UCMTRL3.UCParam3.TBMaxRep.Enabled = False
            End If

            ' Temporitzadors R3
            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, Me.algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
        End If
    End Sub

    ''' <summary>
    ''' Passat el vector Valors ple de valors actual, l'actualitza amb els valors de Hsitoric,
    ''' Info General i Maquinari de Treball
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub emplenaValors()
        ' De nou Integer
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))

        ' Valors has just been re-created by ReDim with extreuLongRAM's length, so every slot
        ' starts at zero and any slot not written below stays zero. The writes follow the order in
        ' which AplicaValors reads, from index 1 through the shared cursor idxV. Each
        ' emplenaValorsTB call stands for one two-byte value of that layout, starting with the
        ' four history values, FE and offset.
        idxV = 1

        ' HISTÒRIC MÀXIM

        'IMax
        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        'FMax
        emplenaValorsTB(UCHist.TBHist2.Text, UCMTRL1.UCParam2)
        'FMin
        emplenaValorsTB(UCHist.TBHist3.Text, UCMTRL1.UCParam2)
        'CCMax
        emplenaValorsTB(UCHist.TBHist4.Text, UCMTRL1.UCParam3)

        'FE
        emplenaValorsTB(UCInfoGral.TBInf1.Text, 1, 1, 0)
        'OFFSET
        emplenaValorsTB(UCInfoGral.TBInf2.Text.Substring(1), UCMTRL1.UCParam1)

        ' The offset text is passed above without its first character, the sign added by
        ' AplicaValors; the sign goes into bit 0 of the sign/range byte further down. An empty
        ' offset box makes Substring(1) throw. The 4-20 mA block that follows is written only when
        ' the node has the option.
        If es420(NodeActiu) = True Then
            ' For each of the three quantities, the one selected in UC420 takes its 4 mA and 20 mA
            ' values from the UC420 boxes. The other two are written from the values last read,
            ' formatted with the same parameter scaling. I, F and CC use parameters 1, 2 and 3.
            If UC420.CMBSel420.SelectedIndex = 0 Then
                '4mA
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                '20mA
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                ' vFlagLlC records which quantity was taken from the boxes: 6 for index 0, 5 for
                ' index 1, 4 for index 2.
                vFlagLlC = 6
            Else
                '4mA
                emplenaValorsTB(AdaptaValorsVisualitzacio(vI4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                '20mA
                emplenaValorsTB(AdaptaValorsVisualitzacio(vI20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If

            If UC420.CMBSel420.SelectedIndex = 1 Then
                'F4mA
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                '20mA
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                vFlagLlC = 5
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End If

            If UC420.CMBSel420.SelectedIndex = 2 Then
                'CC4mA
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
                '20mA
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)
                vFlagLlC = 4
            Else
                'CC4mA
                emplenaValorsTB(AdaptaValorsVisualitzacio(vCC4mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
                '20mA
                emplenaValorsTB(AdaptaValorsVisualitzacio(vCC20mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
            End If

            ' Closes the same 13-slot block that AplicaValors reads.
            Valors(idxV) = vFlagLlC
            idxV += 1
        End If

        ' CInt throws if the node box is not numeric.
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text)
        idxV += 1
        'BLOQUEIG PANTALLA IDIOMA
        Valors(idxV) = 0
        ' Language, lock and screen are ORed into one byte as index, index * 4 and index * 8, the
        ' inverse of AplicaValors's decoding: ENGLISH (1), lock 1 and screen 5 give 1 Or 4 Or 40 =
        ' 45. A SelectedIndex of -1 is all ones and sets every bit.
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)

        idxV += 1

        'REFRESC*4 + Selector420/CC/FiltraT*16
        Valors(idxV) = 0
        ' Refresh index times 4 plus, for 4-20 mA nodes only, the selector index times 16; without
        ' the option the upper bits stay zero.
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)
        If es420(NodeActiu) = True Then
            Valors(idxV) = Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * 16)
        End If
        idxV += 1

        'magnitud física treballador2 que pot llegir
        Valors(idxV) = vMagVar
        idxV += 1
        'unitats magnitud física que pot llegir
        Valors(idxV) = UCInfoGral.CMBInf4.SelectedIndex * 1
        ' The units byte above holds CMBInf4's index unchanged. The next byte starts at zero from
        ' ReDim and collects the offset sign in bit 0 and CMBInf5's index times 4: a negative
        ' offset at 50mV gives 1 Or 8 = 9.
        idxV += 1

        ' The sign is read from the first character of TBInf2, where AplicaValors puts it.
        If UCInfoGral.TBInf2.Text.Substring(0, 1) = "-" Then
            Valors(idxV) = Valors(idxV) Or 1
        End If
        Valors(idxV) = Valors(idxV) Or (UCInfoGral.CMBInf5.SelectedIndex * 4)

        idxV += 1

        'R1
        If NumReles(NodeActiu) > 0 Then

            ' emplenaValorsTB_TMR is called before the config bytes, where AplicaValors reads each
            ' relay's two timer pairs.
            emplenaValorsTB_TMR(UCTRL1, True)
            'Config1
            Valors(idxV) = 0
            ' First config byte: CMBMDet index, CMBGDet * 2, CMBMRep * 8, CMBGRep * 16, CMBAlR *
            ' 64 and CMBStR * 128. For example indexes 0, 1, 1, 2, 1, 0 give 2 + 8 + 32 + 64 =
            ' 106, which AplicaValors reads back as CMBGDet item 1, CMBGRep item 2 and CMBAlR item
            ' 1.
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)
            'StRL|ActRL
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * 128)

            idxV += 1
            'Config2
            Valors(idxV) = 0
            ' Second config byte: bit 0 is set when no parameter of the relay is active, and bits
            ' 2 to 32 are each set when the matching check is cleared, the same bits AplicaValors
            ' tests.
            If algunParamActiu(1) = False Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL1.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL1.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCMTRL1.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If
            If UCMTRL1.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 16
            End If
            If UCMTRL1.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 32
            End If
            idxV += 1

            ' parametre 1
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)
            ' Thresholds follow AplicaValors's read order: for each parameter detection max, reset
            ' max, detection min, reset min; parameter 3 has only the max pair.
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)

            ' parametre 2
            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxDet.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxRep.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMinDet.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMinRep.Text, UCMTRL1.UCParam2)

            ' parametre 3
            emplenaValorsTB(UCMTRL1.UCParam3.TBMaxDet.Text, UCMTRL1.UCParam3)
            emplenaValorsTB(UCMTRL1.UCParam3.TBMaxRep.Text, UCMTRL1.UCParam3)
        End If

        'R2
        If NumReles(NodeActiu) > 1 Then
            ' Relay 2 is packed like relay 1, into its own block after relay 1's.
            emplenaValorsTB_TMR(UCTRL2, True)
            'Config1
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)
            'StRL|ActRL
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * 128)
            idxV += 1
            'Config2
            Valors(idxV) = 0
            ' Comparing the Boolean result with 0 is the same test as = False used for relay 1.
            If algunParamActiu(2) = 0 Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL2.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL2.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCMTRL2.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If
            If UCMTRL2.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 16
            End If
            If UCMTRL2.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 32
            End If
            idxV += 1

            ' PARAMETRES R2
            ' parametre 1
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)
            ' parametre 2
            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxDet.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxRep.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMinDet.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMinRep.Text, UCMTRL2.UCParam2)
            ' parametre 3
            emplenaValorsTB(UCMTRL2.UCParam3.TBMaxDet.Text, UCMTRL2.UCParam3)
            emplenaValorsTB(UCMTRL2.UCParam3.TBMaxRep.Text, UCMTRL2.UCParam3)
        End If

        'R3
        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 is packed like relay 1, after relay 2's block.
            emplenaValorsTB_TMR(UCTRL3, True)
            'Config1
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)
            'StRL|ActRL
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * 128)
            idxV += 1
            'Config2
            Valors(idxV) = 0
            If algunParamActiu(3) = 0 Then
                Valors(idxV) = Valors(idxV) Or 1
            End If
            If UCMTRL3.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 2
            End If
            If UCMTRL3.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 4
            End If
            If UCMTRL3.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 8
            End If
            If UCMTRL3.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 16
            End If
            If UCMTRL3.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 32
            End If
            idxV += 1

            ' PARAMETRES R3
            ' parametre 1
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)
            ' parametre 2
            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxDet.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxRep.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMinDet.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMinRep.Text, UCMTRL3.UCParam2)
            ' parametre 3
            emplenaValorsTB(UCMTRL3.UCParam3.TBMaxDet.Text, UCMTRL3.UCParam3)
            emplenaValorsTB(UCMTRL3.UCParam3.TBMaxRep.Text, UCMTRL3.UCParam3)
        End If

    End Sub
#End Region

#Region "GESTIO COMUNICACIONS"

    ''' <summary>
    ''' Sets menu availability from the node state: state 6 disables saving, file recovery and edit;
    ''' state 4 disables reading from, sending to and inspecting the device; sending is also
    ''' disabled in state 6. Called after every transfer to undo deshabilitaMenuLocal.
    ''' </summary>
    Public Sub controlMenusDev()
        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True

        ' Controlem si cal deshabilitar alguna opció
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
    ''' Disables the three top menus while a transfer runs; controlMenusDev enables them again.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the configuration from the device. With advice True, an unsaved node triggers a save
    ''' prompt: Cancel aborts, Yes saves and aborts if that save did not complete, No goes on
    ''' without saving. RecuperaDades is retried until it returns 0 or intents reaches 4; this
    ''' method resets intents but does not increment it.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)

        Dim ret As Integer
        Dim res As MsgBoxResult

        If advice = True Then
            If Not modConstants.fSalvat(modConstants.NodeActiu) Then
                res = MsgBox(msg(115) + vbCrLf + vbCrLf + msg(116), MsgBoxStyle.YesNoCancel)

                If res = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf res = MsgBoxResult.Yes Then
                    saveSpecificFile(FileName)
                    If Not modConstants.fSalvat(modConstants.NodeActiu) Then Exit Sub
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)

        deshabilitaMenuLocal()

        intents = 0

        ' Cridem la funció que llegeix de l'aparell
        While intents < 4
            ret = modComunicacions.RecuperaDades(False)

            Select Case ret
                Case 0
                    GoTo Sortir
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        End While

Sortir:
        If intents < 4 Then
            ' On success a new form is built with state 3 from modConstants.modelTmp and versioTmp
            ' and an empty file name.
            NouFormulari(3, modConstants.modelTmp, modConstants.versioTmp, "", False)
        Else
            ' On failure the node goes to state 6 and is marked saved, so the configuration prompt
            ' in SAC_Closing is skipped for it.
            FileName = msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If

        ' The cursor, input controls, toolbar and menus are restored on both outcomes.
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        General.controlBarraEinesDev()
        Me.controlMenusDev()

    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, packs the controls into Valors and sends them, retrying
    ''' EnviaDades until it returns 0 or intents reaches 4. VerificaNewDades returns True when every
    ''' check passes, so err False here means invalid data and the errors are shown instead.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim ret As Integer
        Dim err As Boolean

        err = VerificaNewDades()

        If err = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        If MsgBox(msg(121), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)

        deshabilitaMenuLocal()

        ' Valors is rebuilt from the validated controls; EnviaDades then gets the same
        ' extreuLongRAM length that sized it.
        emplenaValors()

        intents = 0

        ' Cridem la funció que escriu a l'aparell
        While intents < 4
            ret = CInt(modComunicacions.EnviaDades(TSAC_TX, extreuLongRAM(Model(NodeActiu), modConstants.Versio(NodeActiu), False)))

            Select Case ret
                Case 0
                    GoTo Sortir
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
            End Select
        End While

Sortir:
        If intents < 4 Then
            ' After a good send the controls are refilled from Valors with the version box left
            ' alone, so they show the values as they were packed.
            AplicaValors(False)
        Else
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        Me.controlMenusDev()

    End Sub

#End Region

#Region " DESSA FITXER "

    ''' <summary>
    ''' Validates, packs the controls into Valors and saves through General.savefile, which receives
    ''' str (the current file name, or Nothing from the save-as menu) and returns the path used.
    ''' Callers detect a failed or cancelled save by fSalvat staying False.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim err As Boolean
        Dim novaRuta As String

        err = VerificaNewDades()

        If err = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        emplenaValors()

        novaRuta = General.savefile(str)

        ' VB's = treats Nothing and an empty string as equal, so an empty path also returns
        ' without marking the node saved.
        If novaRuta = Nothing Then
            Exit Sub
        End If

        ' The title and tree node are updated from the returned path only after fSalvat is set.
        fSalvat(NodeActiu) = True
        FileName = novaRuta

        General.modTreeViewNode(FileName, NodeActiu)

    End Sub
#End Region

#Region " -------------------- INICIALITZACIONS --------------------"

    ''' <summary>
    ''' Parameters 1 and 2 of each relay have min and max thresholds and parameter 3 only max,
    ''' matching the checks algunParamActiu reads and the bits emplenaValors packs.
    ''' </summary>
    Public Sub carregaTabMTreball()

        UCMTRL1.UCParam1.paramMxMn = True
        UCMTRL1.UCParam2.paramMxMn = True
        UCMTRL1.UCParam3.paramMxMn = False
        UCMTRL1.nParams = 3

        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.UCParam2.paramMxMn = True
        UCMTRL2.UCParam3.paramMxMn = False
        UCMTRL2.nParams = 3

        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.UCParam2.paramMxMn = True
        UCMTRL3.UCParam3.paramMxMn = False
        UCMTRL3.nParams = 3

        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)

    End Sub

    ''' <summary>
    ''' Builds the form's controls in order: general tabs, relay tabs, timer tabs, history,
    ''' language, box texts, then menu and tab availability. Every tab except TPLog starts disabled;
    ''' TPLog is enabled only for node states 1, 2 and 3.
    ''' </summary>
    Public Sub LoadInstancia()
        UCInfoGral.carregaUserControl()
        General.carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)

        carregaTabMTreball()

        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()

        ' --------------- Textos UC d'aquest formulari
        Idiomes.canviIdiomaFormulari("SAC", Idioma, NodeActiu)

        ' --------------- Textes dels quadres
        TextesCaixes()

        ' The four language items are added in the order of the language bits packed by
        ' emplenaValors, the fourth coming from QuartIdioma for this node.
        UCInterf.CMBIdioma.Items.Clear()
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        ' Communication is disabled in offline mode or when fromLoad is set.
        If (vMFuncionament = "MF_OFFLINE") Or (fromLoad = True) Then
            MnuComm.Enabled = False
        End If

        ' The fourth character of Model (Q or U, either case) selects the ctrlOpAparellCec
        ' adjustment; Model must be at least four characters long.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If

        Dim i As Integer

        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 _
                Or fPresent(NodeActiu) = 2 _
                Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                Else
                    TabControl.TabPages(i).Enabled = False
                End If
            End If
        Next

    End Sub
#End Region

#Region " ---------------------------- EDICIÓ ------------------------------"
    ''' <summary>
    ''' Starts editing. The node is marked unsaved, and Valors is rebuilt from the current controls
    ''' so that cancelling can restore them through AplicaValors(False). The editable tabs are
    ''' enabled and TPLog is disabled while editing.
    ''' </summary>
    Public Sub entraEnEdicio()
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        emplenaValors()

        ' Habilitem les pestanyes d'edició
        Dim i As Integer

        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = True
            Else
                TabControl.TabPages(i).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Leaves edit mode. Cancel restores the controls from Valors as entraEnEdicio left it and
    ''' reruns the checks, ignoring their results. Accept requires VerificaNewDades to pass and
    ''' otherwise returns False, which keeps edit mode. On leaving, the edit menus flip back and the
    ''' editable tabs are disabled.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        Dim i As Integer

        If aceptat = False Then

            AplicaValors(False)

            If aceptat = False Then
                AplicaValors(False)

                ' Return values are discarded here; only VerificaNewDades collects them.
                UCInfoGral.controlValParametre(CanviUnitats)
                UCInfoGral.controlValParametre(nValParamFE)
                UCInfoGral.controlValParametre(nValParamOffset)

                If es420(NodeActiu) = True Then
                    Select Case UC420.CMBSel420.SelectedIndex
                        Case 0
                            UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                        Case 1
                            UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                        Case 2
                            UC420.controlValParametre(UCMTRL1.UCParam3, 0)
                    End Select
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
                If VerificaNewDades() = False Then
                    Return False
                End If
            End If
        Else
            If VerificaNewDades() = False Then
                Return False
            End If

        End If

        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        ' Deshabilitem les pestanyes d'edició
        For i = 0 To TabControl.TabCount - 1
            ' TPLog is enabled again only for states 1, 2 and 3; otherwise it stays disabled as
            ' entraEnEdicio left it.
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 _
                Or fPresent(NodeActiu) = 2 _
                Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Runs every check even after one fails, so each control is validated, and returns False if
    ''' any of them failed. StrDescrErrors is cleared first; callers call presentaErrorsEdicio on
    ''' failure.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim success As Boolean = True
        Dim auxi As Boolean = True

        StrDescrErrors = ""

        auxi = UCInfoGral.controlValParametre(CanviUnitats)
        If auxi = False Then success = auxi
        auxi = UCInfoGral.controlValParametre(nValParamFE)
        If auxi = False Then success = auxi
        auxi = UCInfoGral.controlValParametre(nValParamOffset)
        If auxi = False Then success = auxi

        ' With no selector item chosen none of the cases runs, and auxi keeps the result of the
        ' offset check.
        If es420(NodeActiu) = True Then
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    auxi = UC420.controlValParametre(Me.UCMTRL1.UCParam1, 0)
                Case 1
                    auxi = UC420.controlValParametre(Me.UCMTRL1.UCParam2, 0)
                Case 2
                    auxi = UC420.controlValParametre(Me.UCMTRL1.UCParam3, 0)
            End Select
            If auxi = False Then success = auxi
        End If

        If NumReles(NodeActiu) > 0 Then
            auxi = UCMTRL1.controlValParametre()
            If auxi = False Then success = auxi
            auxi = UCTRL1.controlValParametre(0)
            If auxi = False Then success = auxi
        End If

        If NumReles(NodeActiu) > 1 Then
            auxi = UCMTRL2.controlValParametre()
            If auxi = False Then success = auxi
            auxi = UCTRL2.controlValParametre(0)
            If auxi = False Then success = auxi
        End If

        If NumReles(NodeActiu) > 2 Then
            auxi = UCMTRL3.controlValParametre()
            If auxi = False Then success = auxi
            auxi = UCTRL3.controlValParametre(0)
            If auxi = False Then success = auxi
        End If

        Return success
    End Function

    ''' <summary>
    ''' The send menu runs the full validate, confirm and send sequence.
    ''' </summary>
    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        Me.sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        recuperarFitxer("SAC", LblModel.Text)
    End Sub

    ''' <summary>
    ''' Save writes to the current FileName; save-as below passes Nothing.
    ''' </summary>
    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        Me.saveSpecificFile(FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        Me.saveSpecificFile(Nothing)
    End Sub

    ''' <summary>
    ''' Closing from the menu goes through tanca and therefore through SAC_Closing's prompts.
    ''' </summary>
    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        Me.tanca()
    End Sub

    ''' <summary>
    ''' The read menu passes True, so an unsaved node gets the save prompt first.
    ''' </summary>
    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        Me.RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Setting SelectedIndex to -1 first, which the handler below ignores, makes the following
        ' selection of TPLog raise SelectedIndexChanged even if TPLog was already selected.
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = TPLog
    End Sub

    ''' <summary>
    ''' Entering and leaving edit mode are routed through General; True applies the changes and
    ''' False cancels them.
    ''' </summary>
    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        General.entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        General.surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        General.surtDeEdicioGeneral(False)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' Skips the -1 index set by MnuInspector_Click and passes every real tab change to
        ' tabControlChanges.
        If TabControl.SelectedIndex = -1 Then
            Exit Sub
        End If

        tabControlChanges(TabControl)
    End Sub

#End Region

End Class
