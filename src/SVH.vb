' Edits the settings of one device node, the one NodeActiu points to in the shared per-node
' arrays, through the byte buffer Valors, which serves both as the image sent to the device and as
' the image saved to file. AplicaValors walks Valors with the shared cursor idxV. It splits 16-bit
' values into _2/_1 byte pairs, decodes packed bytes with Dec2Bin and fills the user controls.
' emplenaValors does the reverse in the same field order, so the two must always change together.
' Device transfers (log, RecuperaDadesFromDevice, sendDadesToDevice) wrap the communication
' routines in a retry loop on the shared intents counter, and saving and closing go through
' VerificaNewDades, emplenaValors and the per-node fSalvat flag. Editing is a mode: entraEnEdicio
' snapshots the controls into Valors and enables the tabs, and surtDeEdicio either validates the
' edits or restores the controls from that snapshot.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class SVH
#Region "Dim Variables Locals Formulari (Constants, Variables)"

    Public vACMax As String
    Public vACMin As String
    Public ndecvAC As Integer
    Public vCCMax As String
    Public vCCMin As String
    Public ndecCC As Integer
    ''' <summary>
    ''' Each 16-bit value read from Valors is kept as two bytes, _2 read first and _1 second, and as
    ''' the String that AgrupaHexValues(_2, _1) builds from them. These six pairs are the 4 mA and
    ''' 20 mA ends for V, F and CC, and AplicaValors fills them only when es420 is set for the node.
    ''' </summary>
    Public vV4mA As String
    Private vV4mA_1 As Byte
    Private vV4mA_2 As Byte
    Public vV20mA As String
    Private vV20mA_1 As Byte
    Private vV20mA_2 As Byte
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
    ''' Flag byte that closes the 4-20 mA block in Valors. AplicaValors reads it. emplenaValors
    ''' writes it back unchanged unless CMBSel420 selects index 0, 1 or 2, which replace it with 14,
    ''' 13 or 11 respectively.
    ''' </summary>
    Private vFlagLlC As Byte

    'Parametres Configuracio Relé1

    Public vDetRetardadaR1 As Boolean
    ''' <summary>
    ''' Delay flags for relay 1. AplicaValors sets them to the inverse of bit1 and bit8 of the
    ''' relay's first config byte, and they are then handed to the timer combo helpers. The
    ''' TempDetec and TempRepos byte pairs hold the two bytes read for the detection time and the
    ''' reset time.
    ''' </summary>
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ''' <summary>
    ''' Threshold bytes for relay 1, read in Valors order: MaxDet, MaxRep, MinDet, MinRep for V, the
    ''' same four for F, and MaxDet, MaxRep for CC. Each String is AgrupaHexValues of its pair and
    ''' is pushed into the matching UCParam of UCMTRL1.
    ''' </summary>
    Private vVMaxDetR1_2 As Byte
    Private vVMaxDetR1_1 As Byte
    Private vVMaxDetR1 As String
    Private vVMaxRepR1_2 As Byte
    Private vVMaxRepR1_1 As Byte
    Private vVMaxRepR1 As String
    Private vVMinDetR1_2 As Byte
    Private vVMinDetR1_1 As Byte
    Private vVMinDetR1 As String
    Private vVMinRepR1_2 As Byte
    Private vVMinRepR1_1 As Byte
    Private vVMinRepR1 As String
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
    Private vCCMaxDetR1 As String
    Private vCCMaxDetR1_2 As Byte
    Private vCCMaxDetR1_1 As Byte
    Private vCCMaxRepR1 As String
    Private vCCMaxRepR1_2 As Byte
    Private vCCMaxRepR1_1 As Byte
    'Parametres Configuracio Relé2

    Public vDetRetardadaR2 As Boolean
    ''' <summary>
    ''' Relay 2 keeps the same layout and rules as relay 1. Its block exists in Valors only when
    ''' NumReles for the node is above 1.
    ''' </summary>
    Public vRepRetardadaR2 As Boolean
    Public vTempDetecR2 As String
    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte
    Public vTempReposR2 As String
    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte
    Private vVMaxDetR2_2 As Byte
    Private vVMaxDetR2_1 As Byte
    Private vVMaxDetR2 As String
    Private vVMaxRepR2_2 As Byte
    Private vVMaxRepR2_1 As Byte
    Private vVMaxRepR2 As String
    Private vVMinDetR2_2 As Byte
    Private vVMinDetR2_1 As Byte
    Private vVMinDetR2 As String
    Private vVMinRepR2_2 As Byte
    Private vVMinRepR2_1 As Byte
    Private vVMinRepR2 As String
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
    Private vCCMaxDetR2 As String
    Private vCCMaxDetR2_2 As Byte
    Private vCCMaxDetR2_1 As Byte
    Private vCCMaxRepR2 As String
    Private vCCMaxRepR2_2 As Byte
    Private vCCMaxRepR2_1 As Byte

    'Parametres Configuracio Relé3

    Public vDetRetardadaR3 As Boolean
    ''' <summary>
    ''' Relay 3 fields use the same layout again. They are present in Valors only when NumReles for
    ''' the node is above 2.
    ''' </summary>
    Public vRepRetardadaR3 As Boolean
    Public vTempDetecR3 As String
    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte
    Public vTempReposR3 As String
    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte
    Private vVMaxDetR3_2 As Byte
    Private vVMaxDetR3_1 As Byte
    Private vVMaxDetR3 As String
    Private vVMaxRepR3_2 As Byte
    Private vVMaxRepR3_1 As Byte
    Private vVMaxRepR3 As String
    Private vVMinDetR3_2 As Byte
    Private vVMinDetR3_1 As Byte
    Private vVMinDetR3 As String
    Private vVMinRepR3_2 As Byte
    Private vVMinRepR3_1 As Byte
    Private vVMinRepR3 As String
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
    Private vCCMaxDetR3 As String
    Private vCCMaxDetR3_2 As Byte
    Private vCCMaxDetR3_1 As Byte
    Private vCCMaxRepR3 As String
    Private vCCMaxRepR3_2 As Byte
    Private vCCMaxRepR3_1 As Byte


    ''' <summary>
    ''' Bit masks for each relay's second config byte, where a set bit means that threshold's
    ''' checkbox is cleared. Example: with only the V max box ticked, algunParamActiu is True so bit
    ''' 0 stays clear, and the byte is &amp;H4 Or &amp;H8 Or &amp;H10 Or &amp;H20 = &amp;H3C (60).
    ''' </summary>
    Public Const MASC_MAX_TENSIO As Integer = &H2
    ''' <summary>
    ''' Each NOT_ constant is the bitwise Not of its mask (Not &amp;H2 = -3, Not &amp;H4 = -5, Not
    ''' &amp;H20 = -33), so And-ing a byte with it clears just that one bit.
    ''' </summary>
    Public Const NOT_MASC_MAX_TENSIO As Integer = -3
    Public Const MASC_MIN_TENSIO As Integer = &H4
    Public Const NOT_MASC_MIN_TENSIO As Integer = -5
    Public Const MASC_MAX_FREQ As Integer = &H8
    Public Const NOT_MASC_MAX_FREQ As Integer = -9
    Public Const MASC_MIN_FREQ As Integer = &H10
    Public Const NOT_MASC_MIN_FREQ As Integer = -17
    Public Const MASC_MAX_CC As Integer = &H20
    Public Const NOT_MASC_MAX_CC As Integer = -33
    ''' <summary>
    ''' Passed by sendDadesToDevice as the first argument of EnviaDades, together with the buffer
    ''' length from extreuLongRAM.
    ''' </summary>
    Public Const TSVH_TX As Integer = 500

    ''' <summary>
    ''' Path last given to FileName. Writing it through the property also rebuilds the window title.
    ''' </summary>
    Private sFileName As String
    ''' <summary>
    ''' Form text captured in SVH_Load before anything else changes it. It prefixes every title the
    ''' FileName setter builds.
    ''' </summary>
    Private originalName As String

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Declaracio Variable Global Files show"
    ''' <summary>
    ''' Setting the name also retitles the form as originalName, a dash, the two-digit node number
    ''' and a colon, followed by msg(16) for a blank name or by the bare file name otherwise.
    ''' </summary>
    Public Property FileName() As String
        Get
            FileName = sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value

            Dim sRestaTextMostrat As String
            Dim indexNode As String

            ' NodeActiu is zero-based, so the title shows it plus one, converted to text and
            ' padded to two digits. Example: NodeActiu 2 gives "03:", while NodeActiu 12 gives
            ' "13:".
            indexNode = NodeActiu + 1
            If (NodeActiu + 1) < 10 Then
                indexNode = "0" & indexNode
            End If
            indexNode = indexNode & ":"

            If VB.Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & indexNode & msg(16)
            Else
                ' Backslashes are swapped for the platform separator only for the search. Each
                ' character is replaced by exactly one character, so the position InStrRev finds
                ' also holds in the unchanged sFileName. With no separator at all InStrRev returns
                ' 0 and Mid starts at 1, keeping the whole name.
                sRestaTextMostrat = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar, -1, CompareMethod.Binary) + 1)
                ' Same start position but four characters fewer, which drops the last four
                ' characters. Example: "C:\d\equip.abc" first gives "equip.abc" (9 characters) and
                ' then "equip" (5 characters).
                sRestaTextMostrat = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar, -1, CompareMethod.Binary) + 1, Len(sRestaTextMostrat) - 4)
                Me.Text = originalName & " - " & indexNode & sRestaTextMostrat
            End If
        End Set

    End Property
#End Region
#Region "Procediments Locals Formulari"
    ''' <summary>
    ''' Returns True when relay nRele has at least one of three boxes ticked: UCParam1 min, UCParam1
    ''' max or UCParam2 max. UCParam2 min and UCParam3 max are not consulted. An nRele outside 1 to
    ''' 3 leaves the result at the Boolean default, False. emplenaValors uses the result for bit 0
    ''' of the second config byte, and the timer helpers receive it as an argument.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim element As Integer

        Select Case nRele
            Case 1
                If (UCMTRL1.UCParam1.CBMin.Checked = True Or UCMTRL1.UCParam1.CBMax.Checked = True) Then algunParamActiu = True

                If (UCMTRL1.UCParam2.CBMax.Checked = True) Then algunParamActiu = True

            Case 2
                If (UCMTRL2.UCParam1.CBMin.Checked = True Or UCMTRL2.UCParam1.CBMax.Checked = True) Then algunParamActiu = True

                If (UCMTRL2.UCParam2.CBMax.Checked = True) Then algunParamActiu = True

            Case 3
                If (UCMTRL3.UCParam1.CBMin.Checked = True Or UCMTRL3.UCParam1.CBMax.Checked = True) Then algunParamActiu = True

                If (UCMTRL3.UCParam2.CBMax.Checked = True) Then algunParamActiu = True

        End Select



    End Function
    ''' <summary>
    ''' originalName must be captured before FileName is set, because the setter builds the title
    ''' from it. LoadInstancia then builds and fills the tabs before they get their images from the
    ''' main form's list.
    ''' </summary>
    Private Sub SVH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        originalName = MyBase.Text

        Me.FileName = ""
        Call adaptaSizeScreenForm(Me, False)
        Call LoadInstancia()

        TabControl.ImageList = fPrincipal.TPagImageList

        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3

    End Sub

    ''' <summary>
    ''' Closing asks first about an unsaved log and then about unsaved settings. Cancel at either
    ''' prompt keeps the form open, and so does a save that still leaves fSalvat False.
    ''' </summary>
    Private Sub SVH_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Resposta As MsgBoxResult
        Dim idx As Integer

        'SVH comprova que les dades del log s'han grabat sino ho ha fet 'Pregunta a l'usuari si vol guardar les dades
        If UCLog.saved = False Then
            ' Yes writes the log through UCLog.gravaLog before the close goes on. No drops the log
            ' and goes on.
            Resposta = MsgBox(msg(149) & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel, msg(114))

            If Resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If

            If Resposta = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If

        End If

        'Identificar si anem a gravar fitxer
        If saveAllFiles = 1 Then
            ' saveAllFiles 1 and 2 answer the save question for every form at once, as Yes and No.
            ' Any other value asks only when fSalvat is False.
            Resposta = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            Resposta = MsgBoxResult.No
        Else
            ' When fSalvat is already True no prompt is shown and Resposta may still hold the log
            ' prompt's answer. The save step below is skipped anyway, because it also requires
            ' fSalvat False.
            If Not fSalvat(NodeActiu) Then
                Resposta = MsgBox(msg(115) & vbCrLf & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel)
            End If
            If Resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If Not fSalvat(NodeActiu) Then
            If Resposta = MsgBoxResult.Yes Then
                Call saveSpecificFile(Me.FileName)
                ' saveSpecificFile leaves fSalvat False when validation fails or savefile returns
                ' an empty name. In that case the close is cancelled instead of dropping the
                ' edits.
                If Not fSalvat(NodeActiu) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The index is copied before remFormulari runs, so eraseTreeViewNode receives this form's
        ' node index whatever state remFormulari leaves behind.
        idx = NodeActiu
        remFormulari()
        Call eraseTreeViewNode(idx)

        If modeEdicio = True Then
            Call selConfiguracioEdicio(False)
        End If

    End Sub
    ''' <summary>
    ''' Sets the scale (nDec, cteIng) and the range (vMax, vMin) of the three parameters of every
    ''' relay control, but only for Gama "500"; any other range string keeps the controls' current
    ''' settings. UCHist then copies relay 1's scales: slot 1 from UCParam1, and slots 2 and 3 both
    ''' from UCParam2, because log values 2 and 3 are F max and F min.
    ''' </summary>
    Public Sub selExtremsSegonsGama()
        Dim safScGama As String

        safScGama = Gama(NodeActiu)

        If safScGama = "500" Then
            Me.UCMTRL1.UCParam1.nDec = 1
            Me.UCMTRL1.UCParam1.cteIng = &H4000
            Me.UCMTRL1.UCParam1.vMax = 5000
            Me.UCMTRL1.UCParam1.vMin = 80

            Me.UCMTRL1.UCParam2.nDec = 1
            Me.UCMTRL1.UCParam2.cteIng = 3200
            Me.UCMTRL1.UCParam2.vMax = "700"
            Me.UCMTRL1.UCParam2.vMin = "430"

            Me.UCMTRL1.UCParam3.nDec = 2
            Me.UCMTRL1.UCParam3.cteIng = 2048
            Me.UCMTRL1.UCParam3.vMax = 200
            Me.UCMTRL1.UCParam3.vMin = 0

            Me.UCMTRL2.UCParam1.nDec = 1
            Me.UCMTRL2.UCParam1.cteIng = &H4000
            Me.UCMTRL2.UCParam1.vMax = 5000
            Me.UCMTRL2.UCParam1.vMin = 80

            Me.UCMTRL2.UCParam2.nDec = 1
            Me.UCMTRL2.UCParam2.cteIng = 3200
            Me.UCMTRL2.UCParam2.vMax = "700"
            Me.UCMTRL2.UCParam2.vMin = "430"

            Me.UCMTRL2.UCParam3.nDec = 2
            Me.UCMTRL2.UCParam3.cteIng = 2048
            Me.UCMTRL2.UCParam3.vMax = 200
            Me.UCMTRL2.UCParam3.vMin = 0

            Me.UCMTRL3.UCParam1.nDec = 1
            Me.UCMTRL3.UCParam1.cteIng = &H4000
            Me.UCMTRL3.UCParam1.vMax = 5000
            Me.UCMTRL3.UCParam1.vMin = 80

            Me.UCMTRL3.UCParam2.nDec = 1
            Me.UCMTRL3.UCParam2.cteIng = 3200
            Me.UCMTRL3.UCParam2.vMax = "700"
            Me.UCMTRL3.UCParam2.vMin = "430"

            Me.UCMTRL3.UCParam3.nDec = 2
            Me.UCMTRL3.UCParam3.cteIng = 2048
            Me.UCMTRL3.UCParam3.vMax = 200
            Me.UCMTRL3.UCParam3.vMin = 0

        End If

        Me.UCHist.cteIng1 = Me.UCMTRL1.UCParam1.cteIng
        Me.UCHist.nDec1 = Me.UCMTRL1.UCParam1.nDec
        Me.UCHist.cteIng2 = Me.UCMTRL1.UCParam2.cteIng
        Me.UCHist.nDec2 = Me.UCMTRL1.UCParam2.nDec
        Me.UCHist.cteIng3 = Me.UCMTRL1.UCParam2.cteIng
        Me.UCHist.nDec3 = Me.UCMTRL1.UCParam2.nDec

    End Sub
    ''' <summary>
    ''' Reads live values. LogDades fills ValorsLog, then three 16-bit values and one status byte
    ''' are shown on UCDisplay.
    ''' </summary>
    Public Sub log()
        Dim i As Integer

        intents = 0

        ' Retry loop on the shared counter intents. Only a 0 result leaves early, and this loop
        ' never advances intents itself, so ending the loop on failures depends on the
        ' communication routine counting attempts up to 4.
        While intents < 4
            Select Case modComunicacions.LogDades()
                Case 0
                    Exit While
                Case 1 'Error a l'Obertura del Port
                Case 2 'Error Instalació Event Handler
                Case 3 'Error en Tx
                Case 4 'TimeOut en Recepcio
                Case 5 'Temps d'espera expirat
                Case 6 'Error Tx
            End Select
        End While

        ' intents still below 4 means a 0 result was seen.
        If intents < 4 Then
            ' ValorsLog starts at index 1. Bytes 1-2, 3-4 and 5-6 give V, F and CC; each pair is
            ' joined by AgrupaHexValues and scaled for display with the matching UCParam of relay
            ' 1. Byte 7 holds the relay states.
            i = 1
            Me.UCDisplay.TBVal01.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), _
                            CByte(ValorsLog(i + 1))), Me.UCMTRL1.UCParam1))
            i = i + 2
            Me.UCDisplay.TBVal02.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), _
                            CByte(ValorsLog(i + 1))), Me.UCMTRL1.UCParam2))
            i = i + 2
            Me.UCDisplay.TBVal03.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(i)), _
                            CByte(ValorsLog(i + 1))), Me.UCMTRL1.UCParam3))
            i = i + 2


            ' Dec2Bin sets the shared bit flags. The states of relays 1, 2 and 3 are taken from
            ' bit8, bit16 and bit32.
            Call Dec2Bin(ValorsLog(i))
            Me.UCDisplay.stRL1 = bit8
            Me.UCDisplay.stRL2 = bit16
            Me.UCDisplay.stRL3 = bit32

            ' A successful read after an earlier timeout takes the node out of smTmoutLog: the
            ' title is reset, the state becomes smOffLine and fSalvat becomes False.
            If fPresent(NodeActiu) = estats.smTmoutLog Then
                Me.FileName = ""
                fPresent(NodeActiu) = estats.smOffLine
                fSalvat(NodeActiu) = False
            End If

        Else 'Error amb temps d'espera expirat
            ' After four failures the node enters smTmoutLog, the title shows msg(18) and polling
            ' stops. controlMenusDev then blocks saving, editing and sending for this state.
            Me.FileName = msg(18)
            fPresent(NodeActiu) = fenviRio.estats.smTmoutLog
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
            modePooling = False
            Me.UCDisplay.BtnPooling.ImageIndex = 0
        End If

        Me.Cursor = Cursors.Default

    End Sub
    Public Sub tanca()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs every check without stopping at the first failure, so each control can add its text to
    ''' StrDescrErrors, which is cleared first, for presentaErrorsEdicio. The result is True only
    ''' when every check that runs passes.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim resultatGral As Boolean
        Dim resultatParam As Boolean

        resultatGral = True
        resultatParam = True

        StrDescrErrors = ""

        'Càrrega d'errors es fa dins la funció ControlValParametres
        resultatParam = UCInfoGral.controlValParametre(1)
        If Not resultatParam Then resultatGral = False


        ' Validates the 4-20 mA ends against the parameter CMBSel420 selects. An index outside 0
        ' to 2 checks nothing and adds no new failure.
        If es420(NodeActiu) = True Then
            Select Case Me.UC420.CMBSel420.SelectedIndex
                Case 0
                    resultatParam = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case 1
                    resultatParam = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                Case 2
                    resultatParam = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
            End Select

            If Not resultatParam Then resultatGral = False
        End If

        ' Relay checks follow NumReles, so relay controls beyond the node's relay count are never
        ' validated.
        If NumReles(NodeActiu) > 0 Then
            resultatParam = UCMTRL1.controlValParametre()
            If Not resultatParam Then resultatGral = False

            resultatParam = UCTRL1.controlValParametre()
            If Not resultatParam Then resultatGral = False
        End If

        If NumReles(NodeActiu) > 1 Then
            resultatParam = UCMTRL2.controlValParametre()
            If Not resultatParam Then resultatGral = False

            resultatParam = UCTRL2.controlValParametre()
            If Not resultatParam Then resultatGral = False
        End If

        If NumReles(NodeActiu) > 2 Then
            resultatParam = UCMTRL3.controlValParametre()
            If Not resultatParam Then resultatGral = False

            resultatParam = UCTRL3.controlValParametre()
            If Not resultatParam Then resultatGral = False
        End If

        VerificaNewDades = resultatGral


    End Function
    ''' <summary>
    ''' Refreshes the texts of all nine sub-controls, including relay controls the node does not
    ''' use.
    ''' </summary>
    Public Sub TextesCaixes()
        Me.UCInfoGral.TextesCaixes()
        Me.UCInterf.TextesCaixes()
        Me.UC420.TextesCaixes()
        Me.UCMTRL1.TextesCaixes()
        Me.UCMTRL2.TextesCaixes()
        Me.UCMTRL3.TextesCaixes()
        Me.UCTRL1.TextesCaixes()
        Me.UCTRL2.TextesCaixes()
        Me.UCTRL3.TextesCaixes()

    End Sub
    ''' <summary>
    ''' Decodes Valors from index 1 into fields and controls, with idxV as the shared read cursor.
    ''' Layout: three 2-byte log values (6 bytes), the 13-byte 4-20 mA block if es420, then the
    ''' node, interface and refresh bytes (3), then 26 bytes per relay. Example: es420 with three
    ''' relays uses 6 + 13 + 3 + 78 = 100 bytes, leaving idxV at 101; no 4-20 mA block and one relay
    ''' uses 35.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        Me.LblModel.Text = Model(NodeActiu)

        ' prenVersio False keeps the version box as it is. sendDadesToDevice and a cancelled edit
        ' both pass False.
        If prenVersio = True Then
            Me.UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Gama is the model text from index 9 onward, which selExtremsSegonsGama compares with
        ' "500". Model must have at least nine characters.
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)

        idxV = 1

        ' Every 16-bit value in the buffer is read _2 first and then _1, and is joined later in
        ' that same order.
        vHistMaxV_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vHistMaxV_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        vHistMaxF_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vHistMaxF_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        vHistMinF_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vHistMinF_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        If es420(NodeActiu) = True Then
            Me.vV4mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vV4mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vV4mA = AgrupaHexValues(Me.vV4mA_2, Me.vV4mA_1)


            Me.vV20mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vV20mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vV20mA = AgrupaHexValues(Me.vV20mA_2, Me.vV20mA_1)



            Me.vF4mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vF4mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vF4mA = AgrupaHexValues(Me.vF4mA_2, Me.vF4mA_1)

            Me.vF20mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vF20mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vF20mA = AgrupaHexValues(Me.vF20mA_2, Me.vF20mA_1)

            Me.vCC4mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCC4mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCC4mA = AgrupaHexValues(Me.vCC4mA_2, Me.vCC4mA_1)

            Me.vCC20mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCC20mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCC20mA = AgrupaHexValues(Me.vCC20mA_2, Me.vCC20mA_1)

            Me.vFlagLlC = CByte(Valors(idxV))
            idxV = idxV + 1
        End If

        ' The node byte is also stored in nNode for this node.
        vNode = CByte(Valors(idxV))
        idxV = idxV + 1
        nNode(NodeActiu) = vNode

        vIdBlPant = CByte(Valors(idxV))
        idxV = idxV + 1
        vAcReLlaç = CByte(Valors(idxV))
        idxV = idxV + 1

        If NumReles(NodeActiu) > 0 Then
            ' Relay block order is detection time, reset time, config bytes 1 and 2, then V
            ' MaxDet, MaxRep, MinDet, MinRep, F the same four, and CC MaxDet, MaxRep: 2 + 2 + 1 +
            ' 1 + 20 = 26 bytes.
            Me.vTempDetecR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempDetecR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vTempReposR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempReposR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vConfigR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1
        End If

        If NumReles(NodeActiu) > 1 Then
            Me.vTempDetecR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempDetecR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vTempReposR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempReposR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vConfigR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1
        End If

        If NumReles(NodeActiu) > 2 Then
            Me.vTempDetecR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempDetecR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vTempReposR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vTempReposR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vConfigR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMaxRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMaxRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vVMinRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vVMinRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMaxRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMaxRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vFMinRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vFMinRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            Me.vCCMaxRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            Me.vCCMaxRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1
        End If


        Me.UCInfoGral.txtNode.Text = CStr(vNode)
        Me.UCInfoGral.txtNode.Enabled = False
        ' The node number box is editable only when the model's seventh character (index 6) is 8.
        ' CDbl needs that character to be numeric.
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then
            Me.UCInfoGral.txtNode.Enabled = True
        End If


        Me.UCInterf.CMBIdioma.SelectedIndex = -1
        ' The interface byte packs language in bits 0-1, lock in bit 2, screen in bits 3-6 and
        ' CBInf7, inverted, in bit 7. Example: 30 gives language 30 Mod 4 = 2, lock (30 And 4) / 4
        ' = 1 and screen (30 And 120) / 8 = 3.
        Me.UCInterf.CMBIdioma.Text = CStr(Me.UCInterf.CMBIdioma.Items(vIdBlPant Mod 4))
        Me.UCInterf.CMBBloqueig.Text = CStr(Me.UCInterf.CMBBloqueig.Items((vIdBlPant And 4) / 4))
        Me.UCInterf.CMBPantalla.Text = CStr(Me.UCInterf.CMBPantalla.Items(Int((vIdBlPant And 120) / 8)))
        ' The refresh byte keeps the refresh index in bits 2-3 and the 4-20 mA selection from bit
        ' 4 up. Example: 24 gives refresh (24 And 12) / 4 = 2 and selection Int(24 / 16) = 1.
        Me.UCInterf.CMBRefresc.Text = CStr(Me.UCInterf.CMBRefresc.Items(Int((vAcReLlaç And 12) / 4)))

        'Gestió Descripció
        Me.UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        'Gestio Flash Memory
        Dim vStrVersio As String
        ' Nodes read from the device (off line, on line, off line loaded) are judged by
        ' versioDevice; all others use Versio.
        Select Case fPresent(NodeActiu)
            Case estats.smOffLine, estats.smOnLine, estats.smOffLineLoad
                vStrVersio = (VB.Trim(versioDevice(NodeActiu)))
            Case Else
                vStrVersio = (VB.Trim(Versio(NodeActiu)))
        End Select

        ' Only the first three characters are compared with vLimitFW_SVH for this device type and
        ' range. At or above the limit, CBInf7 is shown and is checked when bit 7 of the interface
        ' byte is clear. Below the limit the box is hidden and forced checked, so emplenaValors
        ' leaves bit 7 clear.
        If vStrVersio.Substring(0, 3) >= vLimitFW_SVH(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
            Me.UCInfoGral.CBInf7.Visible = True
            If vIdBlPant And 128 Then
                Me.UCInfoGral.CBInf7.Checked = False
            Else
                Me.UCInfoGral.CBInf7.Checked = True
            End If
        Else
            Me.UCInfoGral.CBInf7.Checked = True
            Me.UCInfoGral.CBInf7.Visible = False

        End If

        'Carrega Dades Membrana Quadrada Opcions. Log
        vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
        ' Log values go to UCHist slots 1 to 3 in read order: V max, F max, F min.
        Me.UCHist.vHist1 = vHistMaxV

        vHistMaxF = AgrupaHexValues(vHistMaxF_2, vHistMaxF_1)
        Me.UCHist.vHist2 = vHistMaxF

        vHistMinF = AgrupaHexValues(vHistMinF_2, vHistMinF_1)
        Me.UCHist.vHist3 = vHistMinF

        vHistMaxCC = AgrupaHexValues(vHistMaxCC_2, vHistMaxCC_1)
        Me.UCHist.vHist4 = vHistMaxCC

        If es420(NodeActiu) = True Then
            ' The selected 4-20 mA parameter (0 V, 1 F, 2 CC) decides which pair of ends UC420
            ' shows. The other pairs stay in the fields, so emplenaValors can write them back.
            Me.UC420.CMBSel420.Text = CStr(Me.UC420.CMBSel420.Items(Int(vAcReLlaç / 16)))

            Select Case Int(vAcReLlaç / 16)
                Case 0
                    Me.UC420.v4mA = Me.vV4mA
                    Me.UC420.v20mA = Me.vV20mA
                Case 1
                    Me.UC420.v4mA = Me.vF4mA
                    Me.UC420.v20mA = Me.vF20mA
                Case 2
                    Me.UC420.v4mA = Me.vCC4mA
                    Me.UC420.v20mA = Me.vCC20mA
            End Select

        End If

        'Parametres Configuracio Relé1

        If NumReles(NodeActiu) > 0 Then
            ' Config byte 1: vDetRetardadaR1 is True when bit1 is clear, and vRepRetardadaR1 is
            ' True when bit8 is clear. Bits 2 and 4 pick the detection combo and bits 16 and 32
            ' the reset combo, matching the weights emplenaValors packs (CMBGDet * 2, CMBGRep *
            ' 16). If both bits of a pair are set, no line matches and the combo keeps its current
            ' text.
            Call Dec2Bin(vConfigR1_1)
            Me.vDetRetardadaR1 = Not (bit1)
            Me.vRepRetardadaR1 = Not (bit8)
            If bit2 = False And bit4 = False Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(0))
            If bit2 = True And bit4 = False Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(1))
            If bit2 = False And bit4 = True Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(2))
            If bit16 = False And bit32 = False Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(0))
            If bit16 = True And bit32 = False Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(1))
            If bit16 = False And bit32 = True Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(2))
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

            ' Dec2Bin now overwrites the shared flags with config byte 2, so everything from byte
            ' 1 must be consumed before this call. A set bit turns a threshold off: bit2 V max,
            ' bit4 V min, bit8 F max, bit16 F min and bit32 CC max, matching the MASC_ masks.
            Call Dec2Bin(vConfigR1_2)

            vVMaxDetR1 = AgrupaHexValues(Me.vVMaxDetR1_2, Me.vVMaxDetR1_1)
            Me.UCMTRL1.UCParam1.vMaxDet = vVMaxDetR1
            vVMaxRepR1 = AgrupaHexValues(Me.vVMaxRepR1_2, Me.vVMaxRepR1_1)
            Me.UCMTRL1.UCParam1.vMaxRep = Me.vVMaxRepR1
            If bit2 = False Then
                Me.UCMTRL1.UCParam1.CBMax.Checked = True
                Me.UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam1.CBMax.Checked = False
                Me.UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL1.UCParam1.TBMaxRep.Enabled = False

            End If

            vVMinDetR1 = AgrupaHexValues(vVMinDetR1_2, vVMinDetR1_1)
            Me.UCMTRL1.UCParam1.vMinDet = vVMinDetR1
            vVMinRepR1 = AgrupaHexValues(vVMinRepR1_2, vVMinRepR1_1)
            Me.UCMTRL1.UCParam1.vMinRep = vVMinRepR1
            If bit4 = False Then
                Me.UCMTRL1.UCParam1.CBMin.Checked = True
                Me.UCMTRL1.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL1.UCParam1.TBMinRep.Enabled = True

            Else
                Me.UCMTRL1.UCParam1.CBMin.Checked = False
                Me.UCMTRL1.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR1 = AgrupaHexValues(vFMaxDetR1_2, vFMaxDetR1_1)
            Me.UCMTRL1.UCParam2.vMaxDet = vFMaxDetR1
            vFMaxRepR1 = AgrupaHexValues(vFMaxRepR1_2, vFMaxRepR1_1)
            Me.UCMTRL1.UCParam2.vMaxRep = vFMaxRepR1
            If bit8 = False Then
                Me.UCMTRL1.UCParam2.CBMax.Checked = True
                Me.UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam2.CBMax.Checked = False
                Me.UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL1.UCParam2.TBMaxRep.Enabled = False
            End If

            vFMinDetR1 = AgrupaHexValues(vFMinDetR1_2, vFMinDetR1_1)
            Me.UCMTRL1.UCParam2.vMinDet = vFMinDetR1
            vFMinRepR1 = AgrupaHexValues(vFMinRepR1_2, vFMinRepR1_1)
            Me.UCMTRL1.UCParam2.vMinRep = vFMinRepR1
            If bit16 = False Then
                Me.UCMTRL1.UCParam2.CBMin.Checked = True
                Me.UCMTRL1.UCParam2.TBMinDet.Enabled = True
                Me.UCMTRL1.UCParam2.TBMinRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam2.CBMin.Checked = False
                Me.UCMTRL1.UCParam2.TBMinDet.Enabled = False
                Me.UCMTRL1.UCParam2.TBMinRep.Enabled = False
            End If

            vCCMaxDetR1 = AgrupaHexValues(vCCMaxDetR1_2, vCCMaxDetR1_1)
            Me.UCMTRL1.UCParam3.vMaxDet = vCCMaxDetR1
            vCCMaxRepR1 = AgrupaHexValues(vCCMaxRepR1_2, vCCMaxRepR1_1)
            Me.UCMTRL1.UCParam3.vMaxRep = vCCMaxRepR1
            If bit32 = False Then
                Me.UCMTRL1.UCParam3.CBMax.Checked = True
                Me.UCMTRL1.UCParam3.TBMaxDet.Enabled = True
                Me.UCMTRL1.UCParam3.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam3.CBMax.Checked = False
                Me.UCMTRL1.UCParam3.TBMaxDet.Enabled = False
                Me.UCMTRL1.UCParam3.TBMaxRep.Enabled = False
            End If

            ' The timer helpers run after the checkboxes are set, so algunParamActiu(1) sees the
            ' values just loaded.
            Call TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), Me.vDetRetardadaR1, Me.vRepRetardadaR1)

            Call AnalisiCaixesTDetRi(Me.vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            Call AnalisiCaixesTRepRi(Me.vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)

        End If
        'Parametres Configuracio Relé2

        If NumReles(NodeActiu) > 1 Then
            ' Relay 2 decodes exactly like relay 1, using the same shared flags and the same
            ' two-pass Dec2Bin order.
            Call Dec2Bin(vConfigR2_1)
            Me.vDetRetardadaR2 = Not (bit1)
            Me.vRepRetardadaR2 = Not (bit8)
            If bit2 = False And bit4 = False Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(0))
            If bit2 = True And bit4 = False Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(1))
            If bit2 = False And bit4 = True Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(2))
            If bit16 = False And bit32 = False Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(0))
            If bit16 = True And bit32 = False Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(1))
            If bit16 = False And bit32 = True Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(2))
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

            Call Dec2Bin(vConfigR2_2)

            vVMaxDetR2 = AgrupaHexValues(Me.vVMaxDetR2_2, Me.vVMaxDetR2_1)
            Me.UCMTRL2.UCParam1.vMaxDet = vVMaxDetR2
            vVMaxRepR2 = AgrupaHexValues(Me.vVMaxRepR2_2, Me.vVMaxRepR2_1)
            Me.UCMTRL2.UCParam1.vMaxRep = Me.vVMaxRepR2
            If bit2 = False Then
                Me.UCMTRL2.UCParam1.CBMax.Checked = True
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMax.Checked = False
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = False

            End If

            vVMinDetR2 = AgrupaHexValues(Me.vVMinDetR2_2, Me.vVMinDetR2_1)
            Me.UCMTRL2.UCParam1.vMinDet = vVMinDetR2
            vVMinRepR2 = AgrupaHexValues(Me.vVMinRepR2_2, Me.vVMinRepR2_1)
            Me.UCMTRL2.UCParam1.vMinRep = Me.vVMinRepR2
            If bit4 = False Then
                Me.UCMTRL2.UCParam1.CBMin.Checked = True
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMin.Checked = False
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR2 = AgrupaHexValues(Me.vFMaxDetR2_2, Me.vFMaxDetR2_1)
            Me.UCMTRL2.UCParam2.vMaxDet = vFMaxDetR2
            vFMaxRepR2 = AgrupaHexValues(Me.vFMaxRepR2_2, Me.vFMaxRepR2_1)
            Me.UCMTRL2.UCParam2.vMaxRep = vFMaxRepR2
            If bit8 = False Then
                Me.UCMTRL2.UCParam2.CBMax.Checked = True
                Me.UCMTRL2.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam2.CBMax.Checked = False
                Me.UCMTRL2.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam2.TBMaxRep.Enabled = False
            End If

            vFMinDetR2 = AgrupaHexValues(Me.vFMinDetR2_2, Me.vFMinDetR2_1)
            Me.UCMTRL2.UCParam2.vMinDet = vFMinDetR2
            vFMinRepR2 = AgrupaHexValues(Me.vFMinRepR2_2, Me.vFMinRepR2_1)
            Me.UCMTRL2.UCParam2.vMinRep = vFMinRepR2
            If bit16 = False Then
                Me.UCMTRL2.UCParam2.CBMin.Checked = True
                Me.UCMTRL2.UCParam2.TBMinDet.Enabled = True
                Me.UCMTRL2.UCParam2.TBMinRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam2.CBMin.Checked = False
                Me.UCMTRL2.UCParam2.TBMinDet.Enabled = False
                Me.UCMTRL2.UCParam2.TBMinRep.Enabled = False
            End If

            vCCMaxDetR2 = AgrupaHexValues(vCCMaxDetR2_2, vCCMaxDetR2_1)
            Me.UCMTRL2.UCParam3.vMaxDet = vCCMaxDetR2
            vCCMaxRepR2 = AgrupaHexValues(vCCMaxRepR2_2, vCCMaxRepR2_1)
            Me.UCMTRL2.UCParam3.vMaxRep = vCCMaxRepR2
            If bit32 = False Then
                Me.UCMTRL2.UCParam3.CBMax.Checked = True
                Me.UCMTRL2.UCParam3.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam3.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam3.CBMax.Checked = False
                Me.UCMTRL2.UCParam3.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam3.TBMaxRep.Enabled = False
            End If

            ' As with relay 1, this comes after the relay 2 boxes are set.
            Call TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), Me.vDetRetardadaR2, Me.vRepRetardadaR2)

            Call AnalisiCaixesTDetRi(Me.vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            Call AnalisiCaixesTRepRi(Me.vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)

        End If

        'Parametres Configuracio Relé3

        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 decodes exactly like relay 1.
            Call Dec2Bin(vConfigR3_1)
            Me.vDetRetardadaR3 = Not (bit1)
            Me.vRepRetardadaR3 = Not (bit8)
            If bit2 = False And bit4 = False Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(0))
            If bit2 = True And bit4 = False Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(1))
            If bit2 = False And bit4 = True Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(2))
            If bit16 = False And bit32 = False Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(0))
            If bit16 = True And bit32 = False Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(1))
            If bit16 = False And bit32 = True Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(2))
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

            Call Dec2Bin(vConfigR3_2)

            vVMaxDetR3 = AgrupaHexValues(Me.vVMaxDetR3_2, Me.vVMaxDetR3_1)
            Me.UCMTRL3.UCParam1.vMaxDet = vVMaxDetR3
            vVMaxRepR3 = AgrupaHexValues(Me.vVMaxRepR3_2, Me.vVMaxRepR3_1)
            Me.UCMTRL3.UCParam1.vMaxRep = Me.vVMaxRepR3
            If bit2 = False Then
                Me.UCMTRL3.UCParam1.CBMax.Checked = True
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMax.Checked = False
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = False

            End If

            vVMinDetR3 = AgrupaHexValues(Me.vVMinDetR3_2, Me.vVMinDetR3_1)
            Me.UCMTRL3.UCParam1.vMinDet = vVMinDetR3
            vVMinRepR3 = AgrupaHexValues(Me.vVMinRepR3_2, Me.vVMinRepR3_1)
            Me.UCMTRL3.UCParam1.vMinRep = Me.vVMinRepR3
            If bit4 = False Then
                Me.UCMTRL3.UCParam1.CBMin.Checked = True
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMin.Checked = False
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR3 = AgrupaHexValues(Me.vFMaxDetR3_2, Me.vFMaxDetR3_1)
            Me.UCMTRL3.UCParam2.vMaxDet = vFMaxDetR3
            vFMaxRepR3 = AgrupaHexValues(Me.vFMaxRepR3_2, Me.vFMaxRepR3_1)
            Me.UCMTRL3.UCParam2.vMaxRep = vFMaxRepR3
            If bit8 = False Then
                Me.UCMTRL3.UCParam2.CBMax.Checked = True
                Me.UCMTRL3.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam2.CBMax.Checked = False
                Me.UCMTRL3.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam2.TBMaxRep.Enabled = False
            End If

            vFMinDetR3 = AgrupaHexValues(Me.vFMinDetR3_2, Me.vFMinDetR3_1)
            Me.UCMTRL3.UCParam2.vMinDet = vFMinDetR3
            vFMinRepR3 = AgrupaHexValues(Me.vFMinRepR3_2, Me.vFMinRepR3_1)
            Me.UCMTRL3.UCParam2.vMinRep = vFMinRepR3
            If bit16 = False Then
                Me.UCMTRL3.UCParam2.CBMin.Checked = True
                Me.UCMTRL3.UCParam2.TBMinDet.Enabled = True
                Me.UCMTRL3.UCParam2.TBMinRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam2.CBMin.Checked = False
                Me.UCMTRL3.UCParam2.TBMinDet.Enabled = False
                Me.UCMTRL3.UCParam2.TBMinRep.Enabled = False
            End If

            vCCMaxDetR3 = AgrupaHexValues(Me.vCCMaxDetR3_2, Me.vCCMaxDetR3_1)
            Me.UCMTRL3.UCParam3.vMaxDet = vCCMaxDetR3
            vCCMaxRepR3 = AgrupaHexValues(Me.vCCMaxRepR3_2, Me.vCCMaxRepR3_1)
            Me.UCMTRL3.UCParam3.vMaxRep = vCCMaxRepR3
            If bit32 = False Then
                Me.UCMTRL3.UCParam3.CBMax.Checked = True
                Me.UCMTRL3.UCParam3.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam3.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam3.CBMax.Checked = False
                Me.UCMTRL3.UCParam3.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam3.TBMaxRep.Enabled = False
            End If

            Call TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), Me.vDetRetardadaR3, Me.vRepRetardadaR3)

            Call AnalisiCaixesTDetRi(Me.vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            Call AnalisiCaixesTRepRi(Me.vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)

        End If

        ' The upgrading and downgrading flags for the node are reset to False after every decode.
        upgrading(NodeActiu) = False
        downgrading(NodeActiu) = False

    End Sub
    ''' <summary>
    ''' Rebuilds Valors from the controls in the exact order AplicaValors reads it, with idxV as the
    ''' write cursor starting at 1. ReDim without Preserve discards the previous contents and sizes
    ''' the buffer with extreuLongRAM for this model and version.
    ''' </summary>
    Public Sub emplenaValors()

        ReDim Valors(extreuLongRAM(Model(NodeActiu), _
                        Versio(NodeActiu), _
                        False))

        idxV = 1

        ' Each log value is converted with the scale of the parameter given, UCParam1, UCParam2
        ' and UCParam2, which are the same scales selExtremsSegonsGama copies to UCHist.
        Call emplenaValorsTB(Me.UCHist.TBHist1.Text, Me.UCMTRL1.UCParam1)
        Call emplenaValorsTB(Me.UCHist.TBHist2.Text, Me.UCMTRL1.UCParam2)
        Call emplenaValorsTB(UCHist.TBHist3.Text, Me.UCMTRL1.UCParam2)

        ' For each of the three 4-20 mA pairs, the selected pair takes the UC420 boxes. The others
        ' are turned back into display text with AdaptaValorsVisualitzacio and re-encoded, so
        ' pairs the user cannot see are written back as they were read.
        If es420(NodeActiu) = True Then
            If Me.UC420.CMBSel420.SelectedIndex = 0 Then
                Call emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                Call emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                vFlagLlC = 14
            Else
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vV4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vV20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If
            If Me.UC420.CMBSel420.SelectedIndex = 1 Then
                Call emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                Call emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                vFlagLlC = 13
            Else
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End If
            If Me.UC420.CMBSel420.SelectedIndex = 2 Then
                Call emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
                Call emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)
                vFlagLlC = 11
            Else
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vCC4mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
                Call emplenaValorsTB(AdaptaValorsVisualitzacio(vCC20mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
            End If

            ' The flag byte closes the block. With SelectedIndex outside 0 to 2 it keeps the value
            ' AplicaValors read.
            Valors(idxV) = vFlagLlC
            idxV = idxV + 1
        End If

        ' CInt needs txtNode to hold a number.
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text)
        idxV = idxV + 1

        ' Interface byte, the inverse of the decoding in AplicaValors: language Or lock * 4 Or
        ' screen * 8, plus 128 when CBInf7 is clear. Example: indices 2, 1 and 3 with CBInf7
        ' ticked give 2 + 4 + 24 = 30.
        Valors(idxV) = CInt(0)
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBBloqueig.SelectedIndex * 4
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBPantalla.SelectedIndex * 8
        If Me.UCInfoGral.CBInf7.Checked = False Then
            Valors(idxV) = Valors(idxV) Or 128
        End If

        idxV = idxV + 1

        ' Refresh byte: refresh index * 4, plus the 4-20 mA selection * 16 for es420 nodes only.
        ' Example: indices 2 and 1 give 8 + 16 = 24.
        Valors(idxV) = CInt(0)
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBRefresc.SelectedIndex * 4

        If es420(NodeActiu) = True Then
            Valors(idxV) = Valors(idxV) Or Me.UC420.CMBSel420.SelectedIndex * 16
        End If

        idxV = idxV + 1

        If NumReles(NodeActiu) > 0 Then
            ' emplenaValorsTB_TMR writes the detection and reset times that AplicaValors reads as
            ' the first four bytes of the relay block.
            Call emplenaValorsTB_TMR(Me.UCTRL1)

            ' Config byte 1 packs CMBMDet in bit 0, CMBGDet in bits 1-2, CMBMRep in bit 3, CMBGRep
            ' in bits 4-5, CMBAlR in bit 6 and CMBStR in bit 7. Example: 1, 2, 0, 1, 0, 1 gives 1
            ' + 4 + 16 + 128 = 149, which decodes back to detection item 2, reset item 1 and
            ' CMBStR item 1.
            Valors(idxV) = CInt(0)
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBGRep.SelectedIndex * 16
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL1.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1

            ' Config byte 2 starts at 0, and a bit is set for each threshold that is off. Bit 0 is
            ' set when algunParamActiu finds no ticked box.
            Valors(idxV) = CInt(0)
            If Me.algunParamActiu(1) = False Then
                'Desactiva el bit 0 de maginificació de retard en detecció
                Valors(idxV) = Valors(idxV) Or &H1  'MASC_RET
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL1.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL1.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL1.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_FREQ
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL1.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_FREQ
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL1.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_CC
            End If

            idxV = idxV + 1

            ' Ten threshold values follow in read order: UCParam1 MaxDet, MaxRep, MinDet, MinRep,
            ' UCParam2 the same four, then UCParam3 MaxDet and MaxRep.
            Call emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxDet.Text, Me.UCMTRL1.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxRep.Text, Me.UCMTRL1.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinDet.Text, Me.UCMTRL1.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinRep.Text, Me.UCMTRL1.UCParam1)

            Call emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxDet.Text, Me.UCMTRL1.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxRep.Text, Me.UCMTRL1.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMinDet.Text, Me.UCMTRL1.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMinRep.Text, Me.UCMTRL1.UCParam2)

            Call emplenaValorsTB(Me.UCMTRL1.UCParam3.TBMaxDet.Text, Me.UCMTRL1.UCParam3)
            Call emplenaValorsTB(Me.UCMTRL1.UCParam3.TBMaxRep.Text, Me.UCMTRL1.UCParam3)
        End If

        If NumReles(NodeActiu) > 1 Then
            ' Relay 2 block, packed exactly as relay 1.
            Call emplenaValorsTB_TMR(Me.UCTRL2)

            Valors(idxV) = CInt(0)
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBGRep.SelectedIndex * 16
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL2.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1

            Valors(idxV) = CInt(0)
            If Me.algunParamActiu(2) = False Then
                'Desactiva el bit 0 de maginificació de retard en detecció
                Valors(idxV) = Valors(idxV) Or &H1  'MASC_RET
            End If
            'Loos maximos nunca activos a 0.
            If Me.UCMTRL2.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL2.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL2.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_FREQ
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL2.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_FREQ
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL2.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_CC
            End If

            idxV = idxV + 1

            Call emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxDet.Text, Me.UCMTRL2.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxRep.Text, Me.UCMTRL2.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinDet.Text, Me.UCMTRL2.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinRep.Text, Me.UCMTRL2.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxDet.Text, Me.UCMTRL2.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxRep.Text, Me.UCMTRL2.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMinDet.Text, Me.UCMTRL2.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMinRep.Text, Me.UCMTRL2.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam3.TBMaxDet.Text, Me.UCMTRL2.UCParam3)
            Call emplenaValorsTB(Me.UCMTRL2.UCParam3.TBMaxRep.Text, Me.UCMTRL2.UCParam3)
        End If

        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 block, packed exactly as relay 1.
            Call emplenaValorsTB_TMR(Me.UCTRL3)

            Valors(idxV) = CInt(0)
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBGRep.SelectedIndex * 16
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL3.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1

            Valors(idxV) = CInt(0)
            If Me.algunParamActiu(3) = False Then
                'Desactiva el bit 0 de maginificació de retard en detecció
                Valors(idxV) = Valors(idxV) Or &H1 'MASC_RET
            End If
            'Loos maximos nunca activos a 0.
            If Me.UCMTRL3.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL3.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL3.UCParam2.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_FREQ
            End If
            'Lo siguiente no se desactiva. Los minimos nunca activos a 0.
            If Me.UCMTRL3.UCParam2.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MIN_FREQ
            End If
            'Lo siguiente no se desactiva. Los maximos nunca activos a 0.
            If Me.UCMTRL3.UCParam3.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or MASC_MAX_CC
            End If

            idxV = idxV + 1

            Call emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxDet.Text, Me.UCMTRL3.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxRep.Text, Me.UCMTRL3.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinDet.Text, Me.UCMTRL3.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinRep.Text, Me.UCMTRL3.UCParam1)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMaxDet.Text, Me.UCMTRL3.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMaxRep.Text, Me.UCMTRL3.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMinDet.Text, Me.UCMTRL3.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMinRep.Text, Me.UCMTRL3.UCParam2)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam3.TBMaxDet.Text, Me.UCMTRL3.UCParam3)
            Call emplenaValorsTB(Me.UCMTRL3.UCParam3.TBMaxRep.Text, Me.UCMTRL3.UCParam3)
        End If


    End Sub
    ''' <summary>
    ''' Sets the menus from the node's state in fPresent. smTmoutLog blocks saving, loading a file,
    ''' editing and sending. smDevNotSup blocks all three device items. Every other state enables
    ''' everything.
    ''' </summary>
    Public Sub controlMenusDev()

        Me.mnuFitxer.Enabled = True
        Me.MnuEdit.Enabled = True
        Me.MnuComm.Enabled = True

        If fPresent(NodeActiu) = estats.smTmoutLog Then
            Me.MnuGuardar.Enabled = False
            Me.MnuGuardarCom.Enabled = False
            Me.MnuRecuperar.Enabled = False
            Me.MnuEdit.Enabled = False
        Else
            Me.MnuGuardar.Enabled = True
            Me.MnuGuardarCom.Enabled = True
            Me.MnuRecuperar.Enabled = True
            Me.MnuEdit.Enabled = True
        End If

        Me.MnuTancar.Enabled = True

        If fPresent(NodeActiu) = estats.smDevNotSup Then
            Me.MnuRecuperarAparell.Enabled = False
            Me.MnuEnviarAparell.Enabled = False
            Me.MnuInspector.Enabled = False
        Else
            Me.MnuRecuperarAparell.Enabled = True
            Me.MnuInspector.Enabled = True
            If fPresent(NodeActiu) = estats.smTmoutLog Then
                Me.MnuEnviarAparell.Enabled = False
            Else
                Me.MnuEnviarAparell.Enabled = True

            End If
        End If


    End Sub
    ''' <summary>
    ''' Blocks the three top menus while a transfer runs. controlMenusDev turns them back on
    ''' afterward.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        Me.mnuFitxer.Enabled = False
        Me.MnuEdit.Enabled = False
        Me.MnuComm.Enabled = False
    End Sub
    ''' <summary>
    ''' advice True first offers to save unsaved settings. Cancel, or a save that still leaves
    ''' fSalvat False, aborts the read before any communication.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim Resposta As MsgBoxResult
        Dim nomFitxer As String

        If advice = True Then
            If Not fSalvat(NodeActiu) Then
                Resposta = MsgBox(msg(115) & vbCrLf & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel)
                If (Resposta = MsgBoxResult.Cancel) Then Exit Sub
                If (Resposta = MsgBoxResult.Yes) Then
                    Call Me.saveSpecificFile(Me.FileName)
                    If Not fSalvat(NodeActiu) Then Exit Sub
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Input in the main window and in this form's menus stays blocked until the transfer ends,
        ' either way.
        fPrincipal.desHabilitaControlsEntrada(True)
        Call deshabilitaMenuLocal()

        intents = 0

        ' Same retry pattern as log. Every non-zero code repeats the call while intents stays
        ' below 4.
        While intents < 4
            Select Case RecuperaDades(False)
                Case 0
                    Exit While
                Case 1 'Error a l'Obertura del Port
                Case 2 'Error Instalació Event Handler
                Case 3 'Error en Tx
                Case 4 'TimeOut en Recepcio
                Case 5 'Temps d'espera expirat
                Case 6 'Error Tx
            End Select
        End While

        If intents < 4 Then
            ' On success the read data is opened through NouFormulari as smOffLine, with modelTmp
            ' and versioTmp as model and version.
            Call NouFormulari(estats.smOffLine, modelTmp, versioTmp, "", False)
        Else
            Me.FileName = msg(18)
            fPresent(NodeActiu) = fenviRio.estats.smTmoutLog
            ' With fSalvat True, SVH_Closing skips the unsaved-settings prompt for this form.
            fSalvat(NodeActiu) = True

            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        Call controlBarraEinesDev()
        Call controlMenusDev()

    End Sub
    ''' <summary>
    ''' Sending requires valid data and a Yes to msg(121). emplenaValors then builds Valors, and
    ''' EnviaDades sends it with the extreuLongRAM length for this model and version.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim Resposta As MsgBoxResult

        If Not VerificaNewDades() Then
            Call presentaErrorsEdicio(True)
            Exit Sub
        End If

        Resposta = MsgBox(msg(121), MsgBoxStyle.YesNo)
        If Resposta <> MsgBoxResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        Call deshabilitaMenuLocal()

        Call emplenaValors()

        intents = 0
        ' Codes 1 to 8 are all treated as failures that repeat while intents stays below 4.
        While intents < 4
            Select Case CInt(modComunicacions.EnviaDades(TSVH_TX, extreuLongRAM(Model(NodeActiu), _
                                                                        Versio(NodeActiu), _
                                                                        False)))
                Case 0
                    Exit While
                Case 1 'Error a l'Obertura del Port
                Case 2 'Error Instalació Event Handler
                Case 3 'Error en Tx
                Case 4 'TimeOut en Recepcio
                Case 5 'Temps d'espera expirat
                Case 6 'Error en Tx
                Case 7 'Error en Tx
                Case 8 'Error en Tx

            End Select
        End While

        If intents < 4 Then
            ' On success the form is redrawn from Valors, leaving the version box alone.
            Call AplicaValors(False)
        Else
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        Call controlMenusDev()

    End Sub
    ''' <summary>
    ''' MnuGuardar passes the current FileName and MnuGuardarCom passes Nothing. savefile returns
    ''' the name used or an empty string, and an empty string marks nothing as saved.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim nomFitxer As String

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        Call emplenaValors()

        nomFitxer = savefile(str)

        If nomFitxer = vbNullString Then Exit Sub

        ' Only a completed save sets fSalvat and retitles both the form and its tree node.
        fSalvat(NodeActiu) = True
        Me.FileName = nomFitxer
        Call modTreeViewNode(Me.FileName, NodeActiu)

    End Sub
    ''' <summary>
    ''' paramMxMn True gives UCParam1 and UCParam2 both max and min thresholds, and False leaves
    ''' UCParam3 with max only. This matches the ten values per relay in Valors (4 + 4 + 2).
    ''' </summary>
    Public Sub carregaTabMTreball()

        'SVH fa un tractamet especial dels vMins ja que si estan disponibles als UCs
        'No s'ini a VMin en quests, és controla des de les maxim.

        Me.UCMTRL1.UCParam1.paramMxMn = True
        Me.UCMTRL1.UCParam2.paramMxMn = True
        Me.UCMTRL1.UCParam3.paramMxMn = False
        Me.UCMTRL1.nParams = 3

        Me.UCMTRL2.UCParam1.paramMxMn = True
        Me.UCMTRL2.UCParam2.paramMxMn = True
        Me.UCMTRL2.UCParam3.paramMxMn = False
        Me.UCMTRL2.nParams = 3

        Me.UCMTRL3.UCParam1.paramMxMn = True
        Me.UCMTRL3.UCParam2.paramMxMn = True
        Me.UCMTRL3.UCParam3.paramMxMn = False
        Me.UCMTRL3.nParams = 3

        Call carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)

    End Sub
    ''' <summary>
    ''' Builds every tab, applies the language texts, fills the language list, sets the parameter
    ''' scales and locks the tabs for viewing.
    ''' </summary>
    Public Sub LoadInstancia()

        Dim x As Integer

        Me.UCInfoGral.carregaUserControl()

        Call carregaTabPageGeneralGral(Me.UCInfoGral, _
                                        Me.UCInterf, _
                                        Me.UC420, _
                                        True, _
                                        Me.UCHist, _
                                        False, _
                                        Nothing)
        Call carregaTabMTreball()

        Call carregaTabTmpGral(Me.UCTRL1, _
                                Me.UCTRL2, _
                                Me.UCTRL3)
        UCHist.carregausercontrol()

        Call canviIdiomaFormulari("SVH", Idioma, NodeActiu)
        Call TextesCaixes()

        ' The list order matters: AplicaValors selects item vIdBlPant Mod 4 and emplenaValors
        ' stores SelectedIndex, so these four entries map to values 0 to 3.
        Me.UCInterf.CMBIdioma.Items.Clear()
        Me.UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        Me.UCInterf.CMBIdioma.Items.Add("ENGLISH")
        Me.UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        Me.UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        Call selExtremsSegonsGama()

        ' Offline operation, or a form loaded from file, gets no communications menu.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        Else
            If fPresent(NodeActiu) = estats.smOnLine Then
            End If
        End If

        ' Models whose fourth character (index 3) is Q or U, in either case, go through
        ' ctrlOpAparellCec.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            Call ctrlOpAparellCec(Me)
        End If

        ' Outside edit mode every tab except the log tab is disabled. The log tab is usable only
        ' for off line, off line loaded and on line nodes.
        With TabControl
            For x = 0 To .TabCount - 1
                If .TabPages.Item(x).Name <> "TPLog" Then
                    .TabPages.Item(x).Enabled = False
                Else
                    If fPresent(NodeActiu) = estats.smOffLine Or _
                                                        fPresent(NodeActiu) = estats.smOffLineLoad Or _
                                                        fPresent(NodeActiu) = estats.smOnLine Then
                        .TabPages.Item(x).Enabled = True
                    Else
                        .TabPages.Item(x).Enabled = False
                    End If
                End If
            Next
        End With

    End Sub
    ''' <summary>
    ''' Enters edit mode. The node is marked unsaved, and emplenaValors stores the current control
    ''' values in Valors, the snapshot that surtDeEdicio(False) restores through AplicaValors. While
    ''' editing, the log tab is disabled and all others are enabled.
    ''' </summary>
    Public Sub entraEnEdicio()
        Dim x As Integer


        Me.MnuModData.Enabled = False
        Me.MnuAplicaCanvis.Enabled = True
        Me.MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        Call emplenaValors()

        With TabControl
            For x = 0 To .TabCount - 1
                If .TabPages.Item(x).Name <> "TPLog" Then
                    .TabPages.Item(x).Enabled = True
                Else
                    .TabPages.Item(x).Enabled = False
                End If
            Next
        End With


    End Sub

    ''' <summary>
    ''' Leaves edit mode. Cancel (aceptat False) redraws the controls from the Valors snapshot and
    ''' reruns each check without using its result. Accept runs VerificaNewDades and returns False,
    ''' staying in edit mode, if any check fails.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
        Dim x As Integer

        If Not aceptat Then
            Call AplicaValors(False)

            'Càrrega d'errors es fa dins la funció ControlValParametres
            Call UCInfoGral.controlValParametre(1)

            If es420(NodeActiu) = True Then
                Select Case Me.UC420.CMBSel420.SelectedIndex
                    Case 0
                        Call UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                    Case 1
                        Call UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                    Case 2
                        Call UC420.controlValParametre(UCMTRL1.UCParam3, 0)
                End Select
            End If

            If NumReles(NodeActiu) > 0 Then
                Call UCMTRL1.controlValParametre()
                Call UCTRL1.controlValParametre()
            End If

            If NumReles(NodeActiu) > 1 Then
                Call UCMTRL2.controlValParametre()
                Call UCTRL2.controlValParametre()
            End If

            If NumReles(NodeActiu) > 2 Then
                Call UCMTRL3.controlValParametre()
                Call UCTRL3.controlValParametre()
            End If

        Else
            If Not VerificaNewDades() Then
                Return False
            End If
        End If

        Me.MnuModData.Enabled = True
        Me.MnuAplicaCanvis.Enabled = False
        Me.MnuCancelaCanvis.Enabled = False

        With TabControl
            For x = 0 To .TabCount - 1
                If .TabPages.Item(x).Name <> "TPLog" Then
                    .TabPages.Item(x).Enabled = False
                Else
                    ' The log tab is re-enabled only for the listed states. Otherwise it stays
                    ' disabled, as entraEnEdicio left it.
                    If fPresent(NodeActiu) = estats.smOffLine Or _
                                                            fPresent(NodeActiu) = estats.smOffLineLoad Or _
                                                            fPresent(NodeActiu) = estats.smOnLine Then
                        .TabPages.Item(x).Enabled = True
                    End If
                End If
            Next
        End With

        Return True

    End Function
#End Region
#Region "esdeveniments empleat pel Usuari"
    Private Sub mnuEnviarAparell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click

        Call sendDadesToDevice()

    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click

        Call recuperarFitxer("SVH", Me.LblModel.Text)

    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click

        Call Me.saveSpecificFile(Me.FileName)

    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click

        Call saveSpecificFile(Nothing)

    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click

        Call tanca()

    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click

        Call Me.RecuperaDadesFromDevice(True)

    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 first clears the selection before TPLog is chosen. The change
    ''' handler returns at once for -1.
    ''' </summary>
    Private Sub MnuInspector_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        With Me.TabControl

            .SelectedIndex = -1
            .SelectedTab = Me.TPLog

        End With


    End Sub

    Private Sub MnuModData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' The edit mode entry and exit go through the General routines, with True meaning apply
        ' and False meaning cancel.
        Call entraEnEdicioGeneral()

    End Sub
    Private Sub MnuAplicaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        Call surtDeEdicioGeneral(True)

    End Sub
    Private Sub MnuCancelaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        Call surtDeEdicioGeneral(False)

    End Sub
    ''' <summary>
    ''' Whenever the timer tab is shown, the timer combos are rebuilt from the current checkboxes,
    ''' because ticks on the work tab may have changed algunParamActiu since the last decode.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        With TabControl
            If .SelectedIndex = -1 Then
                Exit Sub

            End If
            Call fenviRio.tabControlChanges(TabControl)

            If .SelectedTab.Name = "TPTimer" Then
                If NumReles(NodeActiu) > 0 Then
                    Call TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), Me.vDetRetardadaR1, Me.vRepRetardadaR1)
                    Call AnalisiCaixesTDetRi(Me.vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
                    Call AnalisiCaixesTRepRi(Me.vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
                End If
                If NumReles(NodeActiu) > 1 Then
                    Call TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), Me.vDetRetardadaR2, Me.vRepRetardadaR2)
                    Call AnalisiCaixesTDetRi(Me.vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
                    Call AnalisiCaixesTRepRi(Me.vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
                End If

                If NumReles(NodeActiu) > 2 Then
                    Call TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), Me.vDetRetardadaR3, Me.vRepRetardadaR3)
                    Call AnalisiCaixesTDetRi(Me.vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
                    Call AnalisiCaixesTRepRi(Me.vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
                End If

            End If

        End With

    End Sub


#End Region

End Class
