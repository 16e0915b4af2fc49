Option Explicit On 

Imports System.ComponentModel
''' <summary>
''' Form that edits one device node, the one indexed by the shared NodeActiu, with up to three
''' relays. Values move between the byte buffer Valors and the user controls. AplicaValors decodes
''' the buffer into the controls, and emplenaValors encodes the controls back into it. Both walk the
''' buffer with the shared index idxV in the same order, so a change to one layout has to be
''' mirrored in the other.
''' </summary>
Public Class SAB
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each 4-20 mA value arrives as two bytes, the _2 byte first and the _1 byte second, and the
    ''' String holds AgrupaHexValues(_2, _1). The plain pair goes with selector index 0 of
    ''' UC420.CMBSel420 and the R-prefixed pair with index 1. The strings are kept so emplenaValors
    ''' can send back the pair that is not being edited.
    ''' </summary>
    Public vI4mA As String
    Dim vI4mA_1 As Byte
    Dim vI4mA_2 As Byte
    Public vI20mA As String
    Dim vI20mA_1 As Byte
    Dim vI20mA_2 As Byte
    Public vRI4mA As String
    Dim vRI4mA_1 As Byte
    Dim vRI4mA_2 As Byte
    Public vRI20mA As String
    Dim vRI20mA_1 As Byte
    Dim vRI20mA_2 As Byte
    ''' <summary>
    ''' Flag byte read after the four 4-20 mA pairs. emplenaValors overwrites it with 6 when
    ''' selector index 0 is sent and with 5 when index 1 is sent; any other selector index sends
    ''' back the value last received.
    ''' </summary>
    Dim vFlagLlC As Byte

    ''' <summary>
    ''' Relay 1 timer state. vDetRetardadaR1 is the inverse of bit value 1, and vRepRetardadaR1 the
    ''' inverse of bit value 8, of the first configuration byte decoded in AplicaValors. They are
    ''' kept between calls because the TPTimer tab handler uses them again to rebuild the timer
    ''' boxes.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    ''' <summary>
    ''' The detection and reset timer bytes are filled in AplicaValors, _2 first and _1 second;
    ''' nothing here combines them into the String fields.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ''' <summary>
    ''' Threshold fields: each _2/_1 byte pair is combined by AgrupaHexValues into the String.
    ''' AdaptaValorsVisualitzacio then formats that String with UCParam1 scaling for the IMax and
    ''' IMin values and with UCParam2 scaling for the RzMax values.
    ''' </summary>
    Dim vIMaxDetR1 As String
    Dim vIMaxDetR1_2 As Byte
    Dim vIMaxDetR1_1 As Byte
    Dim vIMaxRepR1 As String
    Dim vIMaxRepR1_2 As Byte
    Dim vIMaxRepR1_1 As Byte
    Dim vIMinDetR1 As String
    Dim vIMinDetR1_2 As Byte
    Dim vIMinDetR1_1 As Byte
    Dim vIMinRepR1 As String
    Dim vIMinRepR1_2 As Byte
    Dim vIMinRepR1_1 As Byte
    Dim vRzMaxDetR1_2 As Byte
    Dim vRzMaxDetR1_1 As Byte
    Dim vRzMaxDetR1 As String
    Dim vRzMaxRepR1_2 As Byte
    Dim vRzMaxRepR1_1 As Byte
    Dim vRzMaxRepR1 As String

    ''' <summary>
    ''' Same layout as relay 1, filled only when NumReles(NodeActiu) is at least 2.
    ''' </summary>
    Public vDetRetardadaR2 As Boolean
    Public vRepRetardadaR2 As Boolean
    Public vTempDetecR2 As String
    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte
    Public vTempReposR2 As String
    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte
    Dim vIMaxDetR2 As String
    Dim vIMaxDetR2_2 As Byte
    Dim vIMaxDetR2_1 As Byte
    Dim vIMaxRepR2 As String
    Dim vIMaxRepR2_2 As Byte
    Dim vIMaxRepR2_1 As Byte
    Dim vIMinDetR2 As String
    Dim vIMinDetR2_2 As Byte
    Dim vIMinDetR2_1 As Byte
    Dim vIMinRepR2 As String
    Dim vIMinRepR2_2 As Byte
    Dim vIMinRepR2_1 As Byte
    Dim vRzMaxDetR2_2 As Byte
    Dim vRzMaxDetR2_1 As Byte
    Dim vRzMaxDetR2 As String
    Dim vRzMaxRepR2_2 As Byte
    Dim vRzMaxRepR2_1 As Byte
    Dim vRzMaxRepR2 As String

    ''' <summary>
    ''' Same layout as relay 1, filled only when NumReles(NodeActiu) is at least 3.
    ''' </summary>
    Public vDetRetardadaR3 As Boolean
    Public vRepRetardadaR3 As Boolean
    Public vTempDetecR3 As String
    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte
    Public vTempReposR3 As String
    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte
    Dim vIMaxDetR3 As String
    Dim vIMaxDetR3_2 As Byte
    Dim vIMaxDetR3_1 As Byte
    Dim vIMaxRepR3 As String
    Dim vIMaxRepR3_2 As Byte
    Dim vIMaxRepR3_1 As Byte
    Dim vIMinDetR3 As String
    Dim vIMinDetR3_2 As Byte
    Dim vIMinDetR3_1 As Byte
    Dim vIMinRepR3 As String
    Dim vIMinRepR3_2 As Byte
    Dim vIMinRepR3_1 As Byte
    Dim vRzMaxDetR3_2 As Byte
    Dim vRzMaxDetR3_1 As Byte
    Dim vRzMaxDetR3 As String
    Dim vRzMaxRepR3_2 As Byte
    Dim vRzMaxRepR3_1 As Byte
    Dim vRzMaxRepR3 As String

    ''' <summary>
    ''' The MASC constants are bit values of the second relay configuration byte, where a set bit
    ''' marks an unticked checkbox: 2 the current maximum, 4 the current minimum, 32 the UCParam2
    ''' maximum. Each NOT_ constant is the bitwise complement of its partner, so And with it clears
    ''' that bit: Not 2 is -3, Not 4 is -5, Not 32 is -33.
    ''' </summary>
    Public Const MASC_MAX_CURRENT As Integer = 2                ' intensity masc max
    Public Const NOT_MASC_MAX_CURRENT As Integer = -3       ' intensity NOT masc max
    Public Const MASC_MIN_CURRENT As Integer = 4                ' intensity masc min
    Public Const NOT_MASC_MIN_CURRENT As Integer = -5       ' intensity NOT masc min
    Public Const MASC_MAX_RIZADO As Integer = 32                ' intensitat  masc max TR48
    Public Const NOT_MASC_MAX_RIZADO As Integer = -33       ' intensitat NOT masc max TR48
    ''' <summary>
    ''' These match the two selector indices of UC420.CMBSel420 tested in AplicaValors,
    ''' VerificaNewDades and emplenaValors: 0 picks the UCParam1 pair and 1 the UCParam2 pair.
    ''' </summary>
    Public Const ID_420_INTENSITAT As Integer = 0                ' suport intensitat 4-20 mA sense cuna
    Public Const ID_420_RIZADO As Integer = 1                 ' suport rizado

    ''' <summary>
    ''' Passed as the first argument of EnviaDades in sendDadesToDevice. It is also the vMax of
    ''' every UCParam2 range set in selExtremsSegonsGama and of the 5A UCParam1 range.
    ''' </summary>
    Public Const TSAB_TX As Integer = 500                 ' Longitud de les trames de transmissió del SAB

    ''' <summary>
    ''' Backing field of FileName. originalName is the form caption taken at load, before any file
    ''' name is added, so each new FileName value rebuilds the caption from the same base.
    ''' </summary>
    Private sFileName As String
    Dim originalName As String

    ''' <summary>
    ''' Setting the name also rewrites the caption as the base, " - ", the node number and a colon.
    ''' That is followed by Idiomes.msg(16) for a blank name, or otherwise by the file name without
    ''' its folder and without its last four characters.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value

            Dim strAux As String
            ' Node numbers are shown one-based and padded to two digits: NodeActiu 4 gives "05:",
            ' NodeActiu 11 gives "12:".
            strAux = (NodeActiu + 1).ToString
            If NodeActiu + 1 < 10 Then strAux = "0" & strAux
            strAux = strAux & ":"

            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & strAux & Idiomes.msg(16)
            Else
                Dim strAux1 As String
                ' Backslashes are first turned into the platform separator so that InStrRev finds
                ' the last separator in either form. This first Mid only measures the name after
                ' it: for "C:\cfg\relay.sab" that is "relay.sab", length 9, and the next line
                ' keeps 9 - 4 = 5 characters, "relay".
                strAux1 = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                strAux1 = Mid(sFileName, (InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1), Len(strAux1) - 4)
                Me.Text = originalName & " - " & strAux & strAux1
            End If
        End Set
    End Property ' end property FileName

    ''' <summary>
    ''' True when relay nRele has any threshold checkbox ticked: UCParam1 min, UCParam1 max or
    ''' UCParam2 max. An nRele outside 1 to 3 falls through the Select and returns False.
    ''' emplenaValors sets bit value 1 of the mask byte when this is False, and the timer box
    ''' routines receive the result as an argument.
    ''' </summary>
    Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim paramActiu As Boolean

        Select Case nRele
            Case 1
                If (UCMTRL1.UCParam1.CBMin.Checked = True) Or (UCMTRL1.UCParam1.CBMax.Checked = True) Then
                    paramActiu = True
                End If
                If UCMTRL1.UCParam2.CBMax.Checked = True Then paramActiu = True
            Case 2
                If (UCMTRL2.UCParam1.CBMin.Checked = True) Or (UCMTRL2.UCParam1.CBMax.Checked = True) Then
                    paramActiu = True
                End If
                If UCMTRL2.UCParam2.CBMax.Checked = True Then paramActiu = True
            Case 3
                If (UCMTRL3.UCParam1.CBMin.Checked = True) Or (UCMTRL3.UCParam1.CBMax.Checked = True) Then
                    paramActiu = True
                End If
                If UCMTRL3.UCParam2.CBMax.Checked = True Then paramActiu = True
        End Select

        Return paramActiu

    End Function ' end function algunParamActiu


    ''' <summary>
    ''' Load order matters. The caption is saved before FileName is first set, because the FileName
    ''' setter builds on originalName. The user controls are built and the range limits applied
    ''' inside LoadInstancia before the tab images are assigned.
    ''' </summary>
    Private Sub SAB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        originalName = Me.Text
        FileName = ""

        ' adapta sizes y position pantalles segons la resolucio del monitor
        adaptaSizeScreenForm(Me, False)

        LoadInstancia()

        ' Tab icons come from the main form's shared image list; indices 0 to 3 go to the general,
        ' work mode, timer and log pages in that order.
        TabControl.ImageList = Inici.fPrincipal.TPagImageList

        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3


    End Sub


    ''' <summary>
    ''' Closing runs two save prompts in turn, first for the log and then for the configuration;
    ''' Cancel on either sets e.Cancel and keeps the form open. Only after both pass is the form
    ''' deregistered and its node removed from the tree.
    ''' </summary>
    Private Sub SAB_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        Dim Resposta As MsgBoxResult

        ' pregunta a tancar el log
        If UCLog.saved = False Then
            ' Yes writes the log through UCLog.gravaLog before going on; No discards it.
            Resposta = MsgBox(Idiomes.msg(149) & ControlChars.NewLine & Idiomes.msg(116), _
                              MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
            If Resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf Resposta = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If


        ' saveAllFiles answers the configuration prompt without asking: 1 acts as Yes and 2 as No.
        ' Any other value asks only when the node is unsaved. When no prompt is shown, Resposta
        ' keeps the log answer or its default, which is harmless below because saving also
        ' requires the node to be unsaved.
        If saveAllFiles = 1 Then
            Resposta = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            Resposta = MsgBoxResult.No
        Else
            If fSalvat(NodeActiu) = False Then Resposta = MsgBox(Idiomes.msg(115) & ControlChars.NewLine & ControlChars.NewLine & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
        End If

        If Resposta = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        ' saveSpecificFile can leave the node unsaved, when validation fails or no file name comes
        ' back. So fSalvat is tested again, and the close is cancelled rather than losing the
        ' changes.
        If Not fSalvat(NodeActiu) Then
            If Resposta = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                If Not fSalvat(NodeActiu) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The node index is copied before remFormulari runs, and the copy is what
        ' eraseTreeViewNode receives, so the tree entry removed is the one that was active when
        ' closing began.
        Dim Node As Integer
        Node = NodeActiu

        remFormulari()
        eraseTreeViewNode(Node)
        If modeEdicio = True Then selConfiguracioEdicio(False)


    End Sub ' end sub SAB_Closing

    ''' <summary>
    ''' Applies the scaling (nDec, cteIng) and limits (vMin, vMax) of the device range
    ''' Gama(NodeActiu) to UCParam1 and UCParam2 of all three relay controls. The range text is
    ''' trimmed and upper-cased first, so " a25" matches "A25". "2MA", "A02", "A20" and any unlisted
    ''' range leave the current values untouched. In A25, 1A, 5A and 10A the UCParam2 settings are
    ''' identical; only UCParam1 differs.
    ''' </summary>
    Sub selExtremsSegonsGama()
        Dim gamaActual As String
        Dim deviceVersio As String


        gamaActual = Trim(Gama(NodeActiu)).ToUpper
        Select Case gamaActual
            Case "2MA", "A02", "A20"
                ' no fa res
            Case "A25"
                UCMTRL1.UCParam1.nDec = 1
                UCMTRL1.UCParam1.cteIng = 1280
                UCMTRL1.UCParam1.vMax = 2500
                UCMTRL1.UCParam1.vMin = 25
                UCMTRL1.UCParam2.nDec = 2
                UCMTRL1.UCParam2.cteIng = 4096
                UCMTRL1.UCParam2.vMax = TSAB_TX
                UCMTRL1.UCParam2.vMin = 0
                UCMTRL2.UCParam1.nDec = 1
                UCMTRL2.UCParam1.cteIng = 1280
                UCMTRL2.UCParam1.vMax = 2500
                UCMTRL2.UCParam1.vMin = 25
                UCMTRL2.UCParam2.nDec = 2
                UCMTRL2.UCParam2.cteIng = 4096
                UCMTRL2.UCParam2.vMax = TSAB_TX
                UCMTRL2.UCParam2.vMin = 0
                UCMTRL3.UCParam1.nDec = 1
                UCMTRL3.UCParam1.cteIng = 1280
                UCMTRL3.UCParam1.vMax = 2500
                UCMTRL3.UCParam1.vMin = 25
                UCMTRL3.UCParam2.nDec = 2
                UCMTRL3.UCParam2.cteIng = 4096
                UCMTRL3.UCParam2.vMax = TSAB_TX
                UCMTRL3.UCParam2.vMin = 0
            Case "1A"
                ' 1A sets no UCParam1 vMin here; it is chosen below from the firmware version.
                UCMTRL1.UCParam1.nDec = 2
                UCMTRL1.UCParam1.cteIng = 64
                UCMTRL1.UCParam1.vMax = 100
                UCMTRL1.UCParam2.nDec = 2
                UCMTRL1.UCParam2.cteIng = 4096
                UCMTRL1.UCParam2.vMax = TSAB_TX
                UCMTRL1.UCParam2.vMin = 0
                UCMTRL2.UCParam1.nDec = 2
                UCMTRL2.UCParam1.cteIng = 64
                UCMTRL2.UCParam1.vMax = 100
                UCMTRL2.UCParam2.nDec = 2
                UCMTRL2.UCParam2.cteIng = 4096
                UCMTRL2.UCParam2.vMax = TSAB_TX
                UCMTRL2.UCParam2.vMin = 0
                UCMTRL3.UCParam1.nDec = 2
                UCMTRL3.UCParam1.cteIng = 64
                UCMTRL3.UCParam1.vMax = 100
                UCMTRL3.UCParam2.nDec = 2
                UCMTRL3.UCParam2.cteIng = 4096
                UCMTRL3.UCParam2.vMax = TSAB_TX
                UCMTRL3.UCParam2.vMin = 0

                ' limit minim intensitat en 1A per a versions inferiors al limit
                ' ----------------------------------------------------------------
                Select Case fPresent(NodeActiu) ' node fisic
                    ' Node states 1, 2 and 3 take the version from versioDevice; any other state
                    ' takes it from Versio.
                    Case 1, 2, 3 ' offline, tmp online
                        deviceVersio = Trim(versioDevice(NodeActiu))
                    Case Else
                        deviceVersio = Trim(Versio(NodeActiu))
                End Select ' case fpresent(idx)


                ' The first three characters of the version are converted to a number and compared
                ' with the limit from vLimitFW_SAB. With a limit of 130, version "123" gives vMin
                ' 10 on all three relays, while "130" or above gives vMin 1.
                If Int(deviceVersio.Substring(0, 3)) < vLimitFW_SAB(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    UCMTRL1.UCParam1.vMin = 10
                    UCMTRL2.UCParam1.vMin = 10
                    UCMTRL3.UCParam1.vMin = 10

                Else
                    UCMTRL1.UCParam1.vMin = 1
                    UCMTRL2.UCParam1.vMin = 1
                    UCMTRL3.UCParam1.vMin = 1
                End If ' if vL < vLimitFW_SAB(tDevice(nodeActiu), nGama(nodeActiu))

            Case "5A"
                UCMTRL1.UCParam1.nDec = 2
                UCMTRL1.UCParam1.cteIng = 4096
                UCMTRL1.UCParam1.vMax = TSAB_TX
                UCMTRL1.UCParam1.vMin = 5
                UCMTRL1.UCParam2.nDec = 2
                UCMTRL1.UCParam2.cteIng = 4096
                UCMTRL1.UCParam2.vMax = TSAB_TX
                UCMTRL1.UCParam2.vMin = 0
                UCMTRL2.UCParam1.nDec = 2
                UCMTRL2.UCParam1.cteIng = 4096
                UCMTRL2.UCParam1.vMax = TSAB_TX
                UCMTRL2.UCParam1.vMin = 5
                UCMTRL2.UCParam2.nDec = 2
                UCMTRL2.UCParam2.cteIng = 4096
                UCMTRL2.UCParam2.vMax = TSAB_TX
                UCMTRL2.UCParam2.vMin = 0
                UCMTRL3.UCParam1.nDec = 2
                UCMTRL3.UCParam1.cteIng = 4096
                UCMTRL3.UCParam1.vMax = TSAB_TX
                UCMTRL3.UCParam1.vMin = 5
                UCMTRL3.UCParam2.nDec = 2
                UCMTRL3.UCParam2.cteIng = 4096
                UCMTRL3.UCParam2.vMax = TSAB_TX
                UCMTRL3.UCParam2.vMin = 0
            Case "10A"
                UCMTRL1.UCParam1.nDec = 2
                UCMTRL1.UCParam1.cteIng = 640
                UCMTRL1.UCParam1.vMax = 1000
                UCMTRL1.UCParam1.vMin = 10
                UCMTRL1.UCParam2.nDec = 2
                UCMTRL1.UCParam2.cteIng = 4096
                UCMTRL1.UCParam2.vMax = TSAB_TX
                UCMTRL1.UCParam2.vMin = 0
                UCMTRL2.UCParam1.nDec = 2
                UCMTRL2.UCParam1.cteIng = 640
                UCMTRL2.UCParam1.vMax = 1000
                UCMTRL2.UCParam1.vMin = 10
                UCMTRL2.UCParam2.nDec = 2
                UCMTRL2.UCParam2.cteIng = 4096
                UCMTRL2.UCParam2.vMax = TSAB_TX
                UCMTRL2.UCParam2.vMin = 0
                UCMTRL3.UCParam1.nDec = 2
                UCMTRL3.UCParam1.cteIng = 640
                UCMTRL3.UCParam1.vMax = 1000
                UCMTRL3.UCParam1.vMin = 10
                UCMTRL3.UCParam2.nDec = 2
                UCMTRL3.UCParam2.cteIng = 4096
                UCMTRL3.UCParam2.vMax = TSAB_TX
                UCMTRL3.UCParam2.vMin = 0
        End Select

        ' The history control takes its scaling from relay 1 after the Select, so it matches
        ' whatever range was just applied or kept.
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec
        UCHist.cteIng2 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec2 = UCMTRL1.UCParam2.nDec


    End Sub ' end sub selExtremsSegonsGama


    ''' <summary>
    ''' Reads live values from the device and shows them on UCDisplay. LogDades is retried: a 0
    ''' result leaves the loop at once and any other result calls it again. The loop ends when the
    ''' shared intents counter, reset to 0 here, reaches 4, so intents below 4 afterwards means a
    ''' successful read.
    ''' </summary>
    Sub log()
        Dim j As Integer

        intents = 0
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

        ' ValorsLog holds two-byte values from index 1 upward, each combined by AgrupaHexValues.
        ' Indices 1-2 are the first value, 3-4 the second, and index 5 holds the relay states.
        If intents < 4 Then
            j = 1 ' busco primer caracter valor

            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(j), ValorsLog(j + 1)), UCMTRL1.UCParam1)
            j = j + 2
            'Intensitat de consum 2x(10 bits) + 4 bits estat reles + 11 bits sense us
            'Intensitat de consum 2x(10 bits) + 4 bits estat reles + 1 de consum pastilles
            If Model(NodeActiu).ToUpper = "SAB93A0011A" Then
                ' For model SAB93A0011A the first value is shown a second time in TBVal02 through
                ' AdaptaValorsVisualitzacio2 with "IDC", and the second value moves to TBVal03.
                ' Other models show the second value in TBVal02.
                UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio2(AgrupaHexValues(ValorsLog(j - 2), ValorsLog(j - 1)), "IDC", 0)
                UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(j), ValorsLog(j + 1)), UCMTRL1.UCParam2)
            Else
                UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(j), ValorsLog(j + 1)), UCMTRL1.UCParam2)
            End If
            j = j + 2
            ' nome la part baixa s utilitzada.. els alarmes estan dins els 11 bits reservats
            Dec2Bin(ValorsLog(j))
            ' Dec2Bin sets the shared bit flags from the byte at index 5, and bit values 8, 16 and
            ' 32 become the states of relays 1, 2 and 3. For 24 (0x18), relays 1 and 2 are on and
            ' relay 3 is off.
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32

            ' A node marked 6 that now answers moves to state 3, its file name is cleared and it
            ' is marked unsaved.
            If fPresent(NodeActiu) = 6 Then
                Me.FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If

        Else
            ' On no answer the node is marked 6, polling is switched off and the polling button
            ' image is reset.
            Me.FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6 ' node offline
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102)) ' no response
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0

        End If

        ' The cursor is reset on both paths.
        Me.Cursor = Cursors.Default

    End Sub ' end sub log

    Sub tanca()
        Me.Close()
    End Sub ' end sub tanca


    ''' <summary>
    ''' StrDescrErrors is cleared first, then every check runs even after an earlier one fails. The
    ''' result turns False when any check returns False and never goes back to True. Relay checks
    ''' follow NumReles: 0 checks none, 2 checks relays 1 and 2.
    ''' </summary>
    Function VerificaNewDades() As Boolean
        ' detalla els errors que pugui tenir la configuracio actual

        Dim result As Boolean
        result = True
        Dim resultAux As Boolean

        ' Llegim valors u.c. informacio general
        StrDescrErrors = ""
        resultAux = UCInfoGral.controlValParametre(1)
        If resultAux = False Then result = False

        ' si l'aparell es 420 pasem les caixes de text a format hex
        If es420(NodeActiu) = True Then
            ' Selector index 0 checks the 4-20 mA boxes with UCParam1 scaling and index 1 with
            ' UCParam2. Any other index runs no check, and resultAux still holds the general
            ' information result, which is already counted.
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    resultAux = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case 1
                    resultAux = UC420.controlValParametre(UCMTRL1.UCParam2, 0)

            End Select
            If resultAux = False Then result = False
        End If

        If NumReles(NodeActiu) > 0 Then
            resultAux = UCMTRL1.controlValParametre
            If resultAux = False Then result = False

            resultAux = UCTRL1.controlValParametre(0)
            If resultAux = False Then result = False

        End If

        If NumReles(NodeActiu) > 1 Then
            resultAux = UCMTRL2.controlValParametre
            If resultAux = False Then result = False

            resultAux = UCTRL2.controlValParametre(0)
            If resultAux = False Then result = False
        End If

        If NumReles(NodeActiu) > 2 Then
            resultAux = UCMTRL3.controlValParametre
            If resultAux = False Then result = False

            resultAux = UCTRL3.controlValParametre(0)
            If resultAux = False Then result = False
        End If

        Return result
    End Function ' end function VerificaNewDades

    ''' <summary>
    ''' Refreshes the texts of every user control, including those for relays the device does not
    ''' have.
    ''' </summary>
    Sub TextesCaixes()

        UCInfoGral.TextesCaixes()
        UCInterf.TextesCaixes()
        UC420.TextesCaixes()
        UCMTRL1.TextesCaixes()
        UCMTRL2.TextesCaixes()
        UCMTRL3.TextesCaixes()
        UCTRL1.TextesCaixes()
        UCTRL2.TextesCaixes()
        UCTRL3.TextesCaixes()

    End Sub ' end sub TextesCaixes


    ''' <summary>
    ''' Decodes Valors from index 1 onward into the form. Layout: history I (2 bytes), history R
    ''' (2); for 4-20 mA devices, four 2-byte pairs and a flag byte; then node, language/lock/screen
    ''' byte, access/refresh byte, then 18 bytes per relay. A 4-20 mA device with three relays uses
    ''' indices 1 to 70 (4 + 9 + 3 + 54); a plain one-relay device uses 1 to 25. prenVersio True
    ''' also copies Versio into the version box.
    ''' </summary>
    Sub AplicaValors(ByVal prenVersio As Boolean)
        ' aboca els parametres rebuts en el buffer de recepcio


        ' dispositiu tipus
        LblModel.Text = Model(NodeActiu)
        If prenVersio = True Then UCInfoGral.txtVersio.Text = Versio(NodeActiu)

        ' Llegim valors f histress
        idxV = 1

        ' Each pair is stored with the _2 byte first and the _1 byte second, the order in which
        ' AgrupaHexValues is later called.
        vHistMaxI_2 = Valors(idxV)
        idxV = idxV + 1
        vHistMaxI_1 = Valors(idxV)
        idxV = idxV + 1

        vHistMaxR_2 = Valors(idxV)
        idxV = idxV + 1
        vHistMaxR_1 = Valors(idxV)
        idxV = idxV + 1

        ' Llegim valors del 4-20 mA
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

            vRI4mA_2 = Valors(idxV)
            idxV = idxV + 1
            vRI4mA_1 = Valors(idxV)
            idxV = idxV + 1
            vRI4mA = AgrupaHexValues(vRI4mA_2, vRI4mA_1)

            vRI20mA_2 = Valors(idxV)
            idxV = idxV + 1
            vRI20mA_1 = Valors(idxV)
            idxV = idxV + 1
            vRI20mA = AgrupaHexValues(vRI20mA_2, vRI20mA_1)

            vFlagLlC = Valors(idxV)
            idxV = idxV + 1
        End If

        ' Llegim valors u.c. informacio general
        vNode = Valors(idxV)
        idxV = idxV + 1
        ' The node number received from the device replaces the stored one in nNode.
        nNode(NodeActiu) = vNode

        vIdBlPant = Valors(idxV)
        idxV = idxV + 1

        ' Llegim valors u.c. activar / llegir
        vAcReLlaç = Valors(idxV)
        idxV = idxV + 1

        ' Configuracio Rele 1
        If NumReles(NodeActiu) > 0 Then
            ' Per relay: four timer bytes, the two configuration bytes, then MaxDet, MaxRep,
            ' MinDet, MinRep, RzMaxDet and RzMaxRep as two bytes each, the same order in which
            ' emplenaValors writes them.
            vTempDetecR1_2 = Valors(idxV) : idxV = idxV + 1
            vTempDetecR1_1 = Valors(idxV) : idxV = idxV + 1
            vTempReposR1_2 = Valors(idxV) : idxV = idxV + 1
            vTempReposR1_1 = Valors(idxV) : idxV = idxV + 1

            vConfigR1_1 = Valors(idxV) : idxV = idxV + 1 ' temps  detect i repos base 0,1 sg. AlR i StR bit 4-5
            vConfigR1_2 = Valors(idxV) : idxV = idxV + 1 ' enabled/disabled max/min i histeresis AlR 6 i 7

            vIMaxDetR1_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxDetR1_1 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR1_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR1_1 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR1_2 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR1_1 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR1_2 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR1_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR1_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR1_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR1_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR1_1 = Valors(idxV) : idxV = idxV + 1
        End If

        ' Configuracio Rele 2
        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = Valors(idxV) : idxV = idxV + 1
            vTempDetecR2_1 = Valors(idxV) : idxV = idxV + 1
            vTempReposR2_2 = Valors(idxV) : idxV = idxV + 1
            vTempReposR2_1 = Valors(idxV) : idxV = idxV + 1

            vConfigR2_1 = Valors(idxV) : idxV = idxV + 1 ' temps  detect i repos base 0,1 sg. AlR i StR bit 4-5
            vConfigR2_2 = Valors(idxV) : idxV = idxV + 1 ' enabled/disabled max/min i histeresis AlR 6 i 7

            vIMaxDetR2_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxDetR2_1 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR2_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR2_1 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR2_2 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR2_1 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR2_2 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR2_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR2_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR2_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR2_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR2_1 = Valors(idxV) : idxV = idxV + 1
        End If

        ' Configuracio Rele 3
        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = Valors(idxV) : idxV = idxV + 1
            vTempDetecR3_1 = Valors(idxV) : idxV = idxV + 1
            vTempReposR3_2 = Valors(idxV) : idxV = idxV + 1
            vTempReposR3_1 = Valors(idxV) : idxV = idxV + 1
            vConfigR3_1 = Valors(idxV) : idxV = idxV + 1 ' temps  detect i repos base 0,1 sg. AlR i StR bit 4-5
            vConfigR3_2 = Valors(idxV) : idxV = idxV + 1 ' enabled/disabled max/min i histeresis AlR 6 i 7
            vIMaxDetR3_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxDetR3_1 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR3_2 = Valors(idxV) : idxV = idxV + 1
            vIMaxRepR3_1 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR3_2 = Valors(idxV) : idxV = idxV + 1
            vIMinDetR3_1 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR3_2 = Valors(idxV) : idxV = idxV + 1
            vIMinRepR3_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR3_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxDetR3_1 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR3_2 = Valors(idxV) : idxV = idxV + 1
            vRzMaxRepR3_1 = Valors(idxV) : idxV = idxV + 1
        End If

        'update version 6.69
        'si posem amb l opcio upgrading un dispositiu off es recupera versió random
        If (upgrading(NodeActiu) = True Or downgrading(NodeActiu) = True) AndAlso _
                (fPresent(NodeActiu) <> 1 And fPresent(NodeActiu) <> 2 And fPresent(NodeActiu) <> 3) Then

            ' After an upgrade or downgrade of a node not in state 1, 2 or 3, the language texts,
            ' ranges and display are reloaded. The ranges are applied again just below, so in this
            ' case selExtremsSegonsGama runs twice.
            Idiomes.canviIdiomaFormulari("SAB", Idioma, NodeActiu)
            selExtremsSegonsGama()
            UCDisplay.loadinguCDisplaySAB()
        End If

        ' Ranges are applied before any value is formatted, so the UCParam objects handed to
        ' AdaptaValorsVisualitzacio below already carry the scaling of the current range.
        selExtremsSegonsGama()

        ' Llegim valors mode treball
        vHistMaxI = AgrupaHexValues(vHistMaxI_2, vHistMaxI_1)
        ' History values reach UCHist as hex strings; the scaling it uses was copied from relay 1
        ' in selExtremsSegonsGama.
        UCHist.vHist1 = vHistMaxI

        vHistMaxR = AgrupaHexValues(vHistMaxR_2, vHistMaxR_1)
        UCHist.vHist2 = vHistMaxR

        ' Node
        UCInfoGral.txtNode.Text = vNode
        ' The node box is locked unless the seventh character of the model is 8.
        UCInfoGral.txtNode.Enabled = False

        If Model(NodeActiu).Substring(6, 1) = 8 Then
            UCInfoGral.txtNode.Enabled = True
        End If

        ' idioma boto i pantalla
        UCInterf.CMBIdioma.SelectedIndex = -1
        ' In the language/lock/screen byte, bits 0-1 pick the language item, bit value 4 the lock
        ' item and bits 3-6 (mask 120) the screen item. For 45 (0x2D): 45 Mod 4 = 1, (45 And 4) /
        ' 4 = 1 and (45 And 120) / 8 = 40 / 8 = 5. SelectedIndex is set to -1 first so the earlier
        ' choice is cleared before the item text is assigned.
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)

        ' motge descriptiu
        UCInfoGral.TxtBDescripcio.Text = Idiomes.MissatgeDescriptiu()

        ' bloqueig botons
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items((vIdBlPant And 4) / 4)

        ' pantalla
        ' idx [0 =  416#] [1 =  475#] [2 =  500#] [3 =  500#] [4 =  500#]

        Dim idxpant As Integer
        idxpant = Int(vIdBlPant And 120) / 8

        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items(idxpant)

        ' acces / refresc
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items(Int((vAcReLlaç And 12) / 4))

        ' llegim imax i imin dels rellotges
        If es420(NodeActiu) = True Then
            ' In the access/refresh byte, bits 2-3 give the refresh item and the value divided by
            ' 16 gives the 4-20 mA selector. For 28 (0x1C): (28 And 12) / 4 = 3 and Int(28 / 16) =
            ' 1, so the R-prefixed pair is shown.
            UC420.CMBSel420.Text = UC420.CMBSel420.Items(Int(vAcReLlaç / 16))

            Select Case Int(vAcReLlaç / 16)
                Case 0
                    UC420.v4mA = vI4mA
                    UC420.v20mA = vI20mA
                Case 1
                    UC420.v4mA = vRI4mA
                    UC420.v20mA = vRI20mA
            End Select

        End If

        ' RELE 1
        ' ------
        If NumReles(NodeActiu) > 0 Then
            ' First configuration byte, as written by emplenaValors: bit value 1 from CMBMDet, 2
            ' and 4 from CMBGDet, 8 from CMBMRep, 16 and 32 from CMBGRep, 64 from CMBAlR and 128
            ' from CMBStR. Example 82 (64 + 16 + 2): both delayed flags True, GDet item 1, GRep
            ' item 1, AlR item 1, StR item 0. When both bits of a pair are set, no If matches and
            ' that combo keeps its text.
            Dec2Bin(vConfigR1_1)

            vDetRetardadaR1 = Not bit1

            vRepRetardadaR1 = Not bit8

            If bit2 = False And bit4 = False Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(0) '  detecció normal
            If bit2 = True And bit4 = False Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(1) '  detecció demanada
            If bit2 = False And bit4 = True Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(2) '  detecció retardada
            '  retardada GRep, repos
            If bit16 = False And bit32 = False Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(0) '  detecció normal
            '  retardada GRep, repos
            If bit16 = True And bit32 = False Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(1) '  detecció demanada
            '  retardada GRep, repos
            If bit16 = False And bit32 = True Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(2) '  detecció retardada

            If bit64 = False Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(0) '  detecció normal
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(1) ' habilitat
            End If

            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(0) '  detecció normal
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(1) ' habilitat
            End If

            ' valors de consign
            ' =================
            Dec2Bin(vConfigR1_2) ' introduim en la variable global bit1....bit128
            ' consignR1
            ' ---------
            vIMaxDetR1 = AgrupaHexValues(vIMaxDetR1_2, vIMaxDetR1_1)
            ' The second configuration byte is an inverted mask. A cleared bit value 2, 4 or 32
            ' ticks the current maximum, current minimum or UCParam2 maximum and enables its two
            ' boxes; a set bit unticks and disables them. Bit value 1 of this byte is not read
            ' here. Values are formatted and loaded even into the boxes that end up disabled.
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
            vRzMaxDetR1 = AgrupaHexValues(vRzMaxDetR1_2, vRzMaxDetR1_1)
            UCMTRL1.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRzMaxDetR1, UCMTRL1.UCParam2)
            vRzMaxRepR1 = AgrupaHexValues(vRzMaxRepR1_2, vRzMaxRepR1_1)
            UCMTRL1.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRzMaxRepR1, UCMTRL1.UCParam2)
            If bit32 = False Then
                UCMTRL1.UCParam2.CBMax.Checked = True
                UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam2.CBMax.Checked = False
                UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                UCMTRL1.UCParam2.TBMaxRep.Enabled = False
            End If

            ' Runs after the checkboxes are set because algunParamActiu reads them; the timer
            ' boxes then follow the delayed flags decoded above.
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)

        End If

        ' RELE 2
        ' ------
        If NumReles(NodeActiu) > 1 Then
            ' Same decoding as relay 1, applied to the relay 2 controls.
            Dec2Bin(vConfigR2_1)

            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

            If bit2 = False And bit4 = False Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(0) '  detecció normal
            If bit2 = True And bit4 = False Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(1) '  detecció demanada
            If bit2 = False And bit4 = True Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(2) '  detecció retardada
            ' retardada GRep, repos
            If bit16 = False And bit32 = False Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(0) '  detecció normal
            ' retardada GRep, repos
            If bit16 = True And bit32 = False Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(1) '  detecció demanada
            ' retardada GRep, repos
            If bit16 = False And bit32 = True Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(2) '  detecció retardada

            If bit64 = False Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(0) '  detecció normal
            Else
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(1) ' habilitat
            End If

            If bit128 = False Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(0) '  detecció normal
            Else
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(1) ' habilitat
            End If
            ' valors de consign
            ' =================
            Dec2Bin(vConfigR2_2) ' introduim en la variable global bit1....bit128
            ' consignR2
            ' ---------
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
            vRzMaxDetR2 = AgrupaHexValues(vRzMaxDetR2_2, vRzMaxDetR2_1)
            UCMTRL2.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRzMaxDetR2, UCMTRL2.UCParam2)
            vRzMaxRepR2 = AgrupaHexValues(vRzMaxRepR2_2, vRzMaxRepR2_1)
            UCMTRL2.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRzMaxRepR2, UCMTRL2.UCParam2)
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

        ' RELE 3
        ' ------
        If NumReles(NodeActiu) > 2 Then
            ' Same decoding as relay 1, applied to the relay 3 controls.
            Dec2Bin(vConfigR3_1)

            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8

            If bit2 = False And bit4 = False Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(0) '  detecció normal
            If bit2 = True And bit4 = False Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(1) '  detecció demanada
            If bit2 = False And bit4 = True Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(2) '  detecció retardada
            '  retardada GRep, repos
            If bit16 = False And bit32 = False Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(0) '  detecció normal
            '  retardada GRep, repos
            If bit16 = True And bit32 = False Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(1) '  detecció demanada
            '  retardada GRep, repos
            If bit16 = False And bit32 = True Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(2) '  detecció retardada

            If bit64 = False Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(0) '  detecció normal
            Else
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(1) ' habilitat
            End If
            If bit128 = False Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(0) '  detecció normal
            Else
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(1) ' habilitat
            End If

            ' valors de consign
            ' =================
            Dec2Bin(vConfigR3_2) ' introduim en la variable global bit1....bit128
            ' consignR3
            ' ---------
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

            vRzMaxDetR3 = AgrupaHexValues(vRzMaxDetR3_2, vRzMaxDetR3_1)
            UCMTRL3.UCParam2.TBMaxDet.Text = AdaptaValorsVisualitzacio(vRzMaxDetR3, UCMTRL3.UCParam2)
            vRzMaxRepR3 = AgrupaHexValues(vRzMaxRepR3_2, vRzMaxRepR3_1)
            UCMTRL3.UCParam2.TBMaxRep.Text = AdaptaValorsVisualitzacio(vRzMaxRepR3, UCMTRL3.UCParam2)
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

        ' Upgrade and downgrade marks are cleared once the buffer has been applied, so the reload
        ' above happens only on the first apply after such a change.
        upgrading(NodeActiu) = False
        downgrading(NodeActiu) = False


    End Sub ' end sub AplicaValors


    ''' <summary>
    ''' Encodes the form into Valors, for sending or saving, in the layout AplicaValors reads. ReDim
    ''' without Preserve resizes the buffer to the length from extreuLongRAM and sets every element
    ''' to zero. Writing restarts at index 1, so index 0 is not written here.
    ''' </summary>
    Sub emplenaValors()
        ' Presenta en el buffer d'enviament els nous valors


        ' actualitza la longitud del buffer de dades
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        idxV = 1


        'update version 6.69
        'resolució problema neteja històric en programar
        ' histress I
        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        ' histress R
        emplenaValorsTB(UCHist.TBHist2.Text, UCMTRL1.UCParam2)


        ' Llegim valors del 4-20 mA
        '---y2k420---
        If es420(NodeActiu) = True Then
            ' The pair being edited comes from the 4-20 mA boxes; the other pair is re-encoded
            ' from the strings last received, so it is sent back as it came after formatting. Both
            ' pairs are always written, intensity pair first, to keep the layout fixed. Index 0
            ' sets the flag to 6 and index 1 sets it to 5.
            If UC420.CMBSel420.SelectedIndex = 0 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                vFlagLlC = 6
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vI4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vI20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If

            If UC420.CMBSel420.SelectedIndex = 1 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                vFlagLlC = 5
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vRI4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vRI20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End If

            ' The flag is written after the four pairs, where AplicaValors reads it.
            Valors(idxV) = vFlagLlC : idxV = idxV + 1
        End If

        ' Llegim valors u.c. informacio general
        ' Llegim el node
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text) : idxV = idxV + 1

        'idx0=rettron
        'idx1=rettoff
        'idx2=iniciron
        'idx3=inicioff
        'idx4=perfilunorden
        'idx5=switchenvio

        'new bit10=1 --> pantalla 500#

        Valors(idxV) = 0
        'Idioma(Bits 0-1)
        'Pantalla:   0:450#; 1:475#; 2:500#; 4:537#; 6:625#-615#-610#-660#-600#
        'Bloqueig  : BOTONS(Bit 2)
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        ' The language index goes to bits 0-1, the lock index times 4 to bit 2 and the screen
        ' index times 8 from bit 3 up. Language 1, lock 1 and screen 5 give 1 Or 4 Or 40 = 45,
        ' which AplicaValors decodes back to the same three items.
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)
        idxV = idxV + 1

        ' ACCES / REFRESC
        Valors(idxV) = 0
        ' The refresh index times 4 goes to bits 2-3 and, for 4-20 mA devices, the selector index
        ' times 16 above them: refresh 3 with selector 1 gives 12 Or 16 = 28.
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)
        '---y2k420
        ' selector 4-20
        If es420(NodeActiu) = True Then
            Valors(idxV) = Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * 16)
        End If
        idxV = idxV + 1


        ' Configuracio Rele 1
        ' -------------------
        If NumReles(NodeActiu) > 0 Then
            ' Timer values are written first through emplenaValorsTB_TMR, then the two
            ' configuration bytes. This matches AplicaValors, which reads four timer bytes before
            ' the configuration bytes.
            emplenaValorsTB_TMR(UCTRL1, True)

            ' Each combo index is shifted into the bit field AplicaValors decodes: MDet 0, GDet 1,
            ' MRep 0, GRep 1, AlR 1 and StR 0 give 0 Or 2 Or 0 Or 16 Or 64 Or 0 = 82.
            Valors(idxV) = 0
            ' temps de detecció + repòs
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)
            ' alarma repós i estat repós
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1


            ' Mask byte: bit value 1 is set when no threshold of the relay is ticked, and 2, 4 or
            ' 32 is set for each unticked checkbox. Max ticked with min and UCParam2 max unticked
            ' gives 4 Or 32 = 36.
            Valors(idxV) = 0
            ' mascara de enable disable
            ' bit0 = 1 temps pe habilitades
            If algunParamActiu(1) = False Then Valors(idxV) = Valors(idxV) Or 1
            ' consignR1
            ' ---------
            If UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL1.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or MASC_MAX_RIZADO
            idxV = idxV + 1

            ' Thresholds go out in the order MaxDet, MaxRep, MinDet, MinRep, RzMaxDet, RzMaxRep,
            ' each with the scaling of the UCParam it belongs to.
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxDet.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxRep.Text, UCMTRL1.UCParam2)
        End If

        ' Configuracio Rele 2
        ' -------------------
        If NumReles(NodeActiu) > 1 Then
            ' Same encoding as relay 1, taken from the relay 2 controls.
            emplenaValorsTB_TMR(UCTRL2, True)

            Valors(idxV) = 0
            ' temps de detecció + repòs
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)
            ' alarma repós i estat repós
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1


            Valors(idxV) = 0
            ' mascara de enable disable
            ' bit0 = 1 temps pe habilitades
            If algunParamActiu(2) = False Then Valors(idxV) = Valors(idxV) Or 1
            ' consignR2
            ' ---------
            If UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL2.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or MASC_MAX_RIZADO
            idxV = idxV + 1

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxDet.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxRep.Text, UCMTRL2.UCParam2)

        End If

        ' Configuracio Rele 3
        ' -------------------
        If NumReles(NodeActiu) > 2 Then
            ' Same encoding as relay 1, taken from the relay 3 controls.
            emplenaValorsTB_TMR(UCTRL3, True)

            Valors(idxV) = 0
            ' temps de detecció + repòs
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)
            ' alarma repós i estat repós
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1


            Valors(idxV) = 0
            ' mascara de enable disable
            ' bit0 = 1 temps pe habilitades
            If algunParamActiu(3) = False Then Valors(idxV) = Valors(idxV) Or 1
            ' consignR3
            ' ---------
            If UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or 2
            If UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or 4
            If UCMTRL3.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or MASC_MAX_RIZADO
            idxV = idxV + 1

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxDet.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxRep.Text, UCMTRL3.UCParam2)

        End If

    End Sub ' end sub emplenaValors

    ''' <summary>
    ''' Sets the menus from the node state fPresent. State 6 blocks saving, reloading a file,
    ''' editing and sending to the device; state 4 blocks every device command; any other state
    ''' enables them. The three top menus are re-enabled first, undoing deshabilitaMenuLocal.
    ''' </summary>
    Sub controlMenusDev()

        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True

        ' Fitxer
        If fPresent(NodeActiu) = 6 Then
            '     recuperar fitxer  guardar   guardar com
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


        ' Edició

        ' Comunicaciones

        If fPresent(NodeActiu) = 4 Then
            ' desconectat
            MnuRecuperarAparell.Enabled = False
            MnuEnviarAparell.Enabled = False
            MnuInspector.Enabled = False

        Else
            ' conectat (online o simulat)
            MnuRecuperarAparell.Enabled = True
            MnuInspector.Enabled = True

            If fPresent(NodeActiu) = 6 Then
                MnuEnviarAparell.Enabled = False
            Else
                MnuEnviarAparell.Enabled = True
            End If

        End If

    End Sub ' end sub controlMenusDev

    ''' <summary>
    ''' Called before device communication so no menu can start another action until controlMenusDev
    ''' runs again.
    ''' </summary>
    Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False

    End Sub ' end sub deshabilitaMenuLocal

    ''' <summary>
    ''' Reloads the configuration from the device. With advice True, an unsaved node is offered for
    ''' saving first; Cancel, or a save that leaves the node unsaved, stops before any
    ''' communication. The read uses the same retry loop as log, ending on a 0 result or when
    ''' intents reaches 4.
    ''' </summary>
    Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        ' demana recuperar les dades guardades en l'aparell

        Dim Resposta As MsgBoxResult

        ' si no esta modificant el fitxer el guarda abans
        If advice = True Then
            If Not fSalvat(NodeActiu) Then
                Resposta = MsgBox(Idiomes.msg(115) & ControlChars.NewLine & ControlChars.NewLine & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
                If Resposta = MsgBoxResult.Cancel Then Exit Sub
                If Resposta = MsgBoxResult.Yes Then
                    saveSpecificFile(Me.FileName)
                    If Not fSalvat(NodeActiu) Then Exit Sub
                End If
            End If
        End If

        ' torna a obrir el canal
        Me.Cursor = Cursors.WaitCursor

        Inici.fPrincipal.desHabilitaControlsEntrada(True)

        deshabilitaMenuLocal()

        intents = 0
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


        ' On success, NouFormulari rebuilds the form from the received frame using modelTmp and
        ' versioTmp. On failure the node becomes state 6 and is marked saved, so closing it later
        ' asks nothing about the configuration.
        If intents < 4 Then
            ' decodifica la trama rebuda / breca el buffer
            NouFormulari(3, modelTmp, versioTmp, "", False) ' vE5 = 3 per a que simuli la carrega des de disc
        Else
            Me.FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6 ' node offline
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102))
        End If

        ' Input and cursor are restored on both paths, and controlMenusDev then reflects the new
        ' state, for example by disabling send for a node just marked 6.
        Me.Cursor = Cursors.Default
        Inici.fPrincipal.desHabilitaControlsEntrada(False)

        controlBarraEinesDev()
        controlMenusDev()
    End Sub ' end sub RecuperaDadesFromDevice

    ''' <summary>
    ''' Validation, confirmation, encoding with emplenaValors and sending run in that order. A
    ''' failed validation shows the errors and a No answer stops before the buffer is rebuilt.
    ''' EnviaDades receives TSAB_TX and the buffer length from extreuLongRAM and is retried until it
    ''' returns 0 or intents reaches 4.
    ''' </summary>
    Sub sendDadesToDevice()
        ' envia de dades al dipositiu

        Dim Resposta As MsgBoxResult

        ' 1) comprova el valor de les dades

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        Resposta = MsgBox(Idiomes.msg(121), MsgBoxStyle.YesNo) '  vol modificar dades?
        If Resposta <> MsgBoxResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Crea una estructura amb les dades pertinents
        Inici.fPrincipal.desHabilitaControlsEntrada(True)

        deshabilitaMenuLocal()
        emplenaValors()

        intents = 0
        Do While intents < 4
            Select Case CInt(EnviaDades(TSAB_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)))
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

        ' Success re-applies Valors to the controls without changing the version box. A failed
        ' send shows the no-response message but leaves the node state unchanged, unlike a failed
        ' read.
        If intents < 4 Then
            AplicaValors(False)
        Else
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102))
        End If

        Me.Cursor = Cursors.Default
        Inici.fPrincipal.desHabilitaControlsEntrada(False)
        controlMenusDev()

    End Sub ' end sub sendDadesToDevice

    ''' <summary>
    ''' Validates, encodes into Valors and hands str to savefile. Only a returned name marks the
    ''' node saved and renames the caption and tree node. In Visual Basic, comparing a String with
    ''' Nothing is also True for "", so an empty name counts as no file. Callers re-test fSalvat to
    ''' learn whether the save happened.
    ''' </summary>
    Sub saveSpecificFile(ByVal str As String)
        ' guarda les dades a un fitxer

        Dim nomFitxer As String

        ' 1) comprova el valor de les dades
        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        emplenaValors()

        nomFitxer = savefile(str)
        If nomFitxer <> Nothing Then
            fSalvat(NodeActiu) = True
            Me.FileName = nomFitxer
            modTreeViewNode(Me.FileName, NodeActiu)
        End If

    End Sub ' end sub saveSpecificFile

    Sub carregaTabMTreball()

        ' assigna quin tipus d' instancia es cada control
        UCMTRL1.UCParam1.paramMxMn = True
        ' UCParam1 is set up as a max/min pair and UCParam2 as a single maximum, which matches
        ' algunParamActiu and the mask byte reading only CBMax on UCParam2.
        UCMTRL1.UCParam2.paramMxMn = False
        UCMTRL1.nParams = 2

        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.UCParam2.paramMxMn = False
        UCMTRL2.nParams = 2

        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.UCParam2.paramMxMn = False
        UCMTRL3.nParams = 2

        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)

    End Sub ' end sub carregaTabMTreball


    ''' <summary>
    ''' Builds the form for the active node: general page, work mode page, timer page and history,
    ''' then language texts, the language list, range limits, menu limits and tab states.
    ''' </summary>
    Sub LoadInstancia() ' carrega la iastancia del formulari

        UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)

        carregaTabMTreball()

        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()

        Idiomes.canviIdiomaFormulari("SAB", Idioma, NodeActiu)
        TextesCaixes()

        ' idioma    
        UCInterf.CMBIdioma.Items.Clear()
        ' The four items must stay in this order: an item's index is the value kept in bits 0-1 of
        ' the language byte, read with Mod 4 in AplicaValors and written from SelectedIndex in
        ' emplenaValors. The fourth name comes from QuartIdioma for the node.
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        selExtremsSegonsGama()


        ' Device commands stay disabled in offline mode or when fromLoad is set.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        ' Detecta la versio del hardware CEC
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ' A fourth model character of Q or U, in either case, triggers ctrlOpAparellCec.
            ctrlOpAparellCec(Me)
        End If


        ' Deshabilita TabPages

        Dim i As Integer
        ' Outside edit mode every page but TPLog is disabled, and TPLog is enabled only for node
        ' states 1, 2 and 3.
        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then ' Offline
                    TabControl.TabPages(i).Enabled = True
                Else
                    TabControl.TabPages(i).Enabled = False
                End If
            End If
        Next

    End Sub ' end sub LoadInstancia

    ''' <summary>
    ''' Enters edit mode: swaps the edit menus, marks the node unsaved and enables every page but
    ''' TPLog. emplenaValors runs first so Valors holds the values at entry; cancelling through
    ''' surtDeEdicio(False) re-applies that buffer and so restores them.
    ''' </summary>
    Sub entraEnEdicio()
        ' Estableix el formularis pel canvi de dades

        Dim i As Integer

        ' Habilita opcions de modificació d'informació per l'usuari
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        ' Deshabilita TabPages
        emplenaValors()
        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = True
            Else
                TabControl.TabPages(i).Enabled = False
            End If
        Next


    End Sub ' end sub entraEnEdicio

    ''' <summary>
    ''' Leaves edit mode. Cancel re-applies the buffer captured by entraEnEdicio and runs the checks
    ''' again, ignoring their results. Accept returns False, staying in edit mode, when
    ''' VerificaNewDades fails. Otherwise menus are reset and pages disabled; TPLog is re-enabled
    ''' only for states 1, 2 and 3 and otherwise stays as edit mode left it.
    ''' </summary>
    Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
        ' retorna false si dades incorrectes
        Dim i As Integer

        If aceptat = False Then
            AplicaValors(False)

            UCInfoGral.controlValParametre(1)

            '---y2k420
            If es420(NodeActiu) = True Then
                Select Case UC420.CMBSel420.SelectedIndex
                    Case 0
                        UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                    Case 1
                        UC420.controlValParametre(UCMTRL1.UCParam2, 0)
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

        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        ' Habilita TabPages
        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then ' Offline
                    TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next

        Return True

    End Function ' end sub surt de edicio

    ''' <summary>
    ''' Validation and the confirmation prompt happen inside sendDadesToDevice.
    ''' </summary>
    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        ' envia de dades al dipositiu
        sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' recupera les dades guardades en un fitxer
        recuperarFitxer("SAB", LblModel.Text)
    End Sub

    ''' <summary>
    ''' Saves under the current name; Save As passes vbNullString instead.
    ''' </summary>
    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        saveSpecificFile(vbNullString)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        tanca()
    End Sub

    ''' <summary>
    ''' Passing True offers to save unsaved changes before the device read.
    ''' </summary>
    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        RecuperaDadesFromDevice(True)
    End Sub

    ''' <summary>
    ''' SelectedIndex is set to -1 first so that selecting TPLog is a change even when TPLog was
    ''' already shown; the change handler returns at once for -1.
    ''' </summary>
    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = TPLog
    End Sub

    ''' <summary>
    ''' The general edit routines are given True to apply the changes and False to cancel them.
    ''' </summary>
    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub


    ''' <summary>
    ''' -1 is skipped because MnuInspector sets it on purpose. Opening TPTimer rebuilds the timer
    ''' boxes of each existing relay from the current checkboxes and delayed flags, so ticks changed
    ''' on the work mode page show up on the timer page.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        If TabControl.SelectedIndex = -1 Then Exit Sub  ' handel en comptes de un for every
        tabControlChanges(TabControl)
        If TabControl.SelectedTab.Name = "TPTimer" Then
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

End Class ' end classs
