' Holds the configuration form for one device node. AplicaValors decodes the shared Valors byte
' array into three relay control groups, a 4-20 mA group, the history controls and the interface
' controls. emplenaValors encodes those controls back into Valors in the same byte order, for
' saving to file or sending to the device. Most state is shared through globals indexed by
' NodeActiu (Model, Versio, fPresent, fSalvat, NumReles, esGama) and through the idxV cursor, so
' the two methods must stay field-for-field mirror images. selExtremsSegonsGama must run before
' any value is formatted or validated with a UCParam, because it sets the decimals, constant and
' limits those steps use. Reading, sending and polling each loop on the shared intents counter
' until it reaches 4; a failed read or poll puts the node into state 6.
Partial Public Class SAA

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Definició variables generals per a l'us del SAA"

    ''' <summary>
    ''' Read from Valors by AplicaValors only when esGama is above 1. In the newer-firmware branch
    ''' emplenaValors writes it back unchanged, and no control shows or edits it.
    ''' </summary>
    Dim vMagVar As Byte

    ''' <summary>
    ''' Set in AplicaValors from the combined vFE value through FE2CteIng_AC, then passed to
    ''' selExtremsSegonsGama as the constant for the UCParam1 of every relay.
    ''' </summary>
    Public cteIng As Integer
    ''' <summary>
    ''' Set in AplicaValors from vFE through FE2ndec. It becomes the decimal count for UCParam1, and
    ''' it scales TBInf1 into vMax inside selExtremsSegonsGama.
    ''' </summary>
    Public nDecCI As Integer

    Dim vin_HMI1 As Integer
    Dim vin_HMI2 As Integer
    Dim vin_4ma1 As Integer
    Dim vin_4ma2 As Integer
    Dim vin_20ma1 As Integer
    Dim vin_20ma2 As Integer

    ''' <summary>
    ''' Each of the six 4-20 strings (I, F and CC, at 4 and at 20) is built by AgrupaHexValues from
    ''' a _2 byte read first and a _1 byte read second. emplenaValors re-encodes the pairs that are
    ''' not selected in UC420, so they go back to Valors unchanged.
    ''' </summary>
    Public vI4mA As String
    Dim vI4mA_1 As Byte
    Dim vI4mA_2 As Byte
    Public vI20mA As String
    Dim vI20mA_1 As Byte
    Dim vI20mA_2 As Byte

    Public vF4mA As String
    Dim vF4mA_1 As Byte
    Dim vF4mA_2 As Byte
    Public vF20mA As String
    Dim vF20mA_1 As Byte
    Dim vF20mA_2 As Byte

    Public vCC4mA As String
    Dim vCC4mA_1 As Byte
    Dim vCC4mA_2 As Byte
    Public vCC20mA As String
    Dim vCC20mA_1 As Byte
    Dim vCC20mA_2 As Byte

    ''' <summary>
    ''' Built from vFE2 and vFE1 only when esGama is above 1. It is shown in TBInf1 with the fixed
    ''' scaling arguments 1, 1, 0 and is the input from which cteIng and nDecCI are derived.
    ''' </summary>
    Dim vFE As String
    Public vFE1 As Int32
    Public vFE2 As Int32
    ''' <summary>
    ''' Combined from vOFS2 and vOFS1 and formatted with relay 1's UCParam1. Its sign is kept apart
    ''' in bit 0 of vSigneOffs, not in the value itself.
    ''' </summary>
    Dim vOffs As String
    Public vOFS1 As Int32
    Public vOFS2 As Int32
    ''' <summary>
    ''' Only bit 0 is used: when set, TBInf2 gets a "-" prefix, otherwise "+". emplenaValors reads
    ''' that first character back to rebuild the bit.
    ''' </summary>
    Dim vSigneOffs As Byte

    ''' <summary>
    ''' Read as the last byte of the 4-20 block. emplenaValors overwrites it with 6, 5 or 4 when
    ''' UC420 index 0, 1 or 2 is selected, and otherwise writes back the value that was read.
    ''' </summary>
    Dim vFlagLlC As Byte

    'Relé 1
    Public vDetRetardadaR1 As Boolean
    ''' <summary>
    ''' Together with vDetRetardadaR1 above, these flags are the negated bit1 and bit8 of
    ''' vConfigR1_1. They are kept as fields so TabControl_SelectedIndexChanged can refresh the
    ''' timer boxes long after AplicaValors ran.
    ''' </summary>
    Public vRepRetardadaR1 As Boolean

    Public vTempDetecR1 As String
    ''' <summary>
    ''' Only the two bytes are filled in by the code shown, _2 first and then _1, as the opening
    ''' bytes of relay 1's block in Valors. They are Public, so code outside this form can read
    ''' them.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte

    ''' <summary>
    ''' Threshold pairs follow one rule: the _2 byte comes first in Valors, and AgrupaHexValues(_2,
    ''' _1) yields the string handed to the matching UCParam property. The order in Valors is IMax,
    ''' IMin, FMax, FMin, CCMax, each with Det before Rep.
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

    Dim vCCMaxDetR1_2 As Byte
    Dim vCCMaxDetR1_1 As Byte
    Dim vCCMaxDetR1 As String
    Dim vCCMaxRepR1_2 As Byte
    Dim vCCMaxRepR1_1 As Byte
    Dim vCCMaxRepR1 As String

    ''' <summary>
    ''' The F pairs feed UCParam2 and the CC pairs feed UCParam3. UCParam3 has only a Max pair,
    ''' matching carregaTabMTreball, where it is the one parameter with paramMxMn False.
    ''' </summary>
    Dim vFMaxDetR1 As String
    Dim vFMaxDetR1_1 As Byte
    Dim vFMaxDetR1_2 As Byte
    Dim vFMaxRepR1 As String
    Dim vFMaxRepR1_1 As Byte
    Dim vFMaxRepR1_2 As Byte
    Dim vFMinDetR1 As String
    Dim vFMinDetR1_1 As Byte
    Dim vFMinDetR1_2 As Byte
    Dim vFMinRepR1 As String
    Dim vFMinRepR1_1 As Byte
    Dim vFMinRepR1_2 As Byte

    'Relé 2
    Public vDetRetardadaR2 As Boolean
    ''' <summary>
    ''' Relay 2 uses the same field layout and decoding as relay 1. Its block is read only when
    ''' NumReles for the node is above 1.
    ''' </summary>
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

    Dim vCCMaxDetR2_2 As Byte
    Dim vCCMaxDetR2_1 As Byte
    Dim vCCMaxDetR2 As String
    Dim vCCMaxRepR2_2 As Byte
    Dim vCCMaxRepR2_1 As Byte
    Dim vCCMaxRepR2 As String

    Dim vFMaxDetR2 As String
    Dim vFMaxDetR2_1 As Byte
    Dim vFMaxDetR2_2 As Byte
    Dim vFMaxRepR2 As String
    Dim vFMaxRepR2_1 As Byte
    Dim vFMaxRepR2_2 As Byte
    Dim vFMinDetR2 As String
    Dim vFMinDetR2_1 As Byte
    Dim vFMinDetR2_2 As Byte
    Dim vFMinRepR2 As String
    Dim vFMinRepR2_1 As Byte
    Dim vFMinRepR2_2 As Byte

    'Relé 3
    Public vDetRetardadaR3 As Boolean
    ''' <summary>
    ''' Relay 3 uses the same layout again. Its block is read only when NumReles is above 2, right
    ''' after relay 2's block.
    ''' </summary>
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

    Dim vCCMaxDetR3_2 As Byte
    Dim vCCMaxDetR3_1 As Byte
    Dim vCCMaxDetR3 As String
    Dim vCCMaxRepR3_2 As Byte
    Dim vCCMaxRepR3_1 As Byte
    Dim vCCMaxRepR3 As String

    Dim vFMaxDetR3 As String
    Dim vFMaxDetR3_1 As Byte
    Dim vFMaxDetR3_2 As Byte
    Dim vFMaxRepR3 As String
    Dim vFMaxRepR3_1 As Byte
    Dim vFMaxRepR3_2 As Byte
    Dim vFMinDetR3 As String
    Dim vFMinDetR3_1 As Byte
    Dim vFMinDetR3_2 As Byte
    Dim vFMinRepR3 As String
    Dim vFMinRepR3_1 As Byte
    Dim vFMinRepR3_2 As Byte

    ''' <summary>
    ''' Each MASC value is a single bit (2, 4, 8, 16, 32), and each NOT_ value is its bitwise
    ''' complement, since Not 2 is -3 in two's complement. And with the NOT_ value clears only that
    ''' bit. The same bits are the per-threshold disable flags that emplenaValors writes into a
    ''' relay's second configuration byte.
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
    ''' Passed as the first argument of every EnviaDades call in sendDadesToDevice; the data length
    ''' is passed alongside it.
    ''' </summary>
    Public Const TSAA_TX As Integer = 500

#End Region

#Region "Propietats pròpies de la forma"

    ''' <summary>
    ''' Backing store of FileName. It is the raw path as set, before the setter builds the shortened
    ''' name for the caption.
    ''' </summary>
    Dim sFileName As String
    ''' <summary>
    ''' Captured in SAA_Load from the designer caption before FileName is first set. Every later
    ''' caption is rebuilt from it, so it never accumulates earlier suffixes.
    ''' </summary>
    Dim originalName As String

    ''' <summary>
    ''' The setter stores the path and rebuilds the window caption as originalName, " - ", a
    ''' two-digit node number with a colon, and then either msg(16) for a blank name or the bare
    ''' file name.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            Dim strFunc As String
            Dim strIdent As String
            Dim strFileName As String

            sFileName = Value
            ' The node number shown is NodeActiu plus one, left-padded to two digits. For example,
            ' NodeActiu 4 gives "05:" and NodeActiu 11 gives "12:".
            strIdent = (NodeActiu + 1).ToString
            If (NodeActiu + 1) < 10 Then strIdent = "0" & strIdent
            strIdent = strIdent & ":"

            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & strIdent & msg(16)
            Else
                strFunc = Mid$(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Takes the same start but only Len(strFunc) - 4 characters, dropping exactly four
                ' trailing characters. "unit.dat" becomes "unit".
                strFileName = Mid$(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(strFunc) - 4)
                Me.Text = originalName & " - " & strIdent & strFileName
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns True when any of relay nRele's five threshold checkboxes is checked: min or max of
    ''' UCParam1, min or max of UCParam2, or max of UCParam3. The result is never set to False
    ''' explicitly, so it keeps its default False when nothing is checked or nRele is not 1, 2 or 3.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim varAux As Boolean


        Select Case nRele
            Case 1
                varAux = (UCMTRL1.UCParam1.CBMin.Checked = True) Or (UCMTRL1.UCParam1.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = (UCMTRL1.UCParam2.CBMin.Checked = True) Or (UCMTRL1.UCParam2.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = UCMTRL1.UCParam3.CBMax.Checked = True
                If varAux Then algunParamActiu = True
            Case 2
                varAux = (UCMTRL2.UCParam1.CBMin.Checked = True) Or (UCMTRL2.UCParam1.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = (UCMTRL2.UCParam2.CBMin.Checked = True) Or (UCMTRL2.UCParam2.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = UCMTRL2.UCParam3.CBMax.Checked = True
                If varAux Then algunParamActiu = True
            Case 3
                varAux = (UCMTRL3.UCParam1.CBMin.Checked = True) Or (UCMTRL3.UCParam1.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = (UCMTRL3.UCParam2.CBMin.Checked = True) Or (UCMTRL3.UCParam2.CBMax.Checked = True)
                If varAux Then algunParamActiu = True
                varAux = UCMTRL3.UCParam3.CBMax.Checked = True
                If varAux Then algunParamActiu = True
        End Select
    End Function

    ''' <summary>
    ''' originalName must be read before FileName is set to "", because the setter builds the
    ''' caption from it. LoadInstancia then fills and localises the controls before the tab icons
    ''' are taken from the main form's image list.
    ''' </summary>
    Private Sub SAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        originalName = Me.Text
        Me.FileName = ""
        adaptaSizeScreenForm(Me, False)
        LoadInstancia()
        Me.TabControl.ImageList = Inici.fPrincipal.TPagImageList
        Me.TPGral.ImageIndex = 0
        Me.TPMTreball.ImageIndex = 1
        Me.TPTimer.ImageIndex = 2
        Me.TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' Closing runs three checks in order, and any of them can cancel it: unsaved log data, unsaved
    ''' configuration, and a failed save attempt. Only then is the form removed and its tree node
    ''' erased.
    ''' </summary>
    Private Sub SAA_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Resp As MsgBoxResult


        ' UCLog.saved False means log data has not been written. Cancel aborts the close, Yes
        ' writes it with gravaLog, and No discards it.
        If UCLog.saved = False Then
            Resp = MsgBox(msg(149) & vbNewLine & msg(116), MsgBoxStyle.YesNoCancel, msg(114))
            If Resp = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf Resp = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' saveAllFiles lets a caller answer for every open form at once: 1 acts as Yes and 2 as
        ' No. Any other value asks the user, but only when fSalvat says this node is unsaved.
        If saveAllFiles = 1 Then
            Resp = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            Resp = MsgBoxResult.No
        Else
            ' If the node is already saved no dialog is shown and Resp keeps its default value.
            ' That value is neither Cancel nor Yes, so the save step below is skipped.
            If fSalvat(NodeActiu) = False Then Resp = MsgBox(msg(115) & vbNewLine & vbNewLine & msg(116), MsgBoxStyle.YesNoCancel)
            If Resp = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' A Yes on an unsaved node triggers a save. If fSalvat is still False afterwards
        ' (validation failed or no file was written), closing is cancelled so the changes are not
        ' lost.
        If fSalvat(NodeActiu) = False Then
            If Resp = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The node index is copied before remFormulari runs, so eraseTreeViewNode receives this
        ' form's node index even if the active-node global changes in between.
        Dim NodeActArb As Integer
        NodeActArb = NodeActiu

        remFormulari()
        eraseTreeViewNode(NodeActArb)

        ' When the application is in edit mode, selConfiguracioEdicio(False) is called as the last
        ' step of closing.
        If modeEdicio = True Then selConfiguracioEdicio(False)
    End Sub

    ''' <summary>
    ''' Sets nDec, cteIng, vMax and vMin for UCParam1 and UCParam3 of all three relay groups
    ''' according to the upper-cased Gama string of the node. It then gives UCParam2 the same values
    ''' for every gama and copies relay 1's scaling into UCHist. For a gama matching no branch,
    ''' UCParam1 and UCParam3 keep whatever they held.
    ''' </summary>
    Public Sub selExtremsSegonsGama(Optional ByVal pNDecCI As Integer = 0, Optional ByVal pCteIng As Integer = 16384)
        Dim strGama As String
        Dim strVersio As String
        Dim strVer As String

        strGama = Trim(Gama(NodeActiu)).ToUpper

        ' In the fixed-range branches the limits are constants. UCParam3 gets the same nDec,
        ' cteIng, vMax and vMin in every branch.
        If strGama = "2MA" Then
            UCMTRL1.UCParam1.nDec = 2
            UCMTRL1.UCParam1.cteIng = 2048
            UCMTRL1.UCParam1.vMax = 200
            UCMTRL1.UCParam1.vMin = 2

            UCMTRL1.UCParam3.nDec = 1
            UCMTRL1.UCParam3.cteIng = 4096
            UCMTRL1.UCParam3.vMax = 5000
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = 2
            UCMTRL2.UCParam1.cteIng = 2048
            UCMTRL2.UCParam1.vMax = 200
            UCMTRL2.UCParam1.vMin = 2

            UCMTRL2.UCParam3.nDec = 1
            UCMTRL2.UCParam3.cteIng = 4096
            UCMTRL2.UCParam3.vMax = 5000
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = 2
            UCMTRL3.UCParam1.cteIng = 2048
            UCMTRL3.UCParam1.vMax = 200
            UCMTRL3.UCParam1.vMin = 2

            UCMTRL3.UCParam3.nDec = 1
            UCMTRL3.UCParam3.cteIng = 4096
            UCMTRL3.UCParam3.vMax = 5000
            UCMTRL3.UCParam3.vMin = 0
        ElseIf strGama = "A02" Then
            UCMTRL1.UCParam1.nDec = 2
            UCMTRL1.UCParam1.cteIng = 2048
            UCMTRL1.UCParam1.vMax = 2000
            UCMTRL1.UCParam1.vMin = 20

            UCMTRL1.UCParam3.nDec = 1
            UCMTRL1.UCParam3.cteIng = 4096
            UCMTRL1.UCParam3.vMax = 5000
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = 2
            UCMTRL2.UCParam1.cteIng = 2048
            UCMTRL2.UCParam1.vMax = 2000
            UCMTRL2.UCParam1.vMin = 20

            UCMTRL2.UCParam3.nDec = 1
            UCMTRL2.UCParam3.cteIng = 4096
            UCMTRL2.UCParam3.vMax = 5000
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = 2
            UCMTRL3.UCParam1.cteIng = 2048
            UCMTRL3.UCParam1.vMax = 2000
            UCMTRL3.UCParam1.vMin = 20

            UCMTRL3.UCParam3.nDec = 1
            UCMTRL3.UCParam3.cteIng = 4096
            UCMTRL3.UCParam3.vMax = 5000
            UCMTRL3.UCParam3.vMin = 0
        ElseIf strGama = "A20" Then
            UCMTRL1.UCParam1.nDec = 1
            UCMTRL1.UCParam1.cteIng = 2048
            UCMTRL1.UCParam1.vMax = 2000
            UCMTRL1.UCParam1.vMin = 20

            UCMTRL1.UCParam3.nDec = 1
            UCMTRL1.UCParam3.cteIng = 4096
            UCMTRL1.UCParam3.vMax = 5000
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = 1
            UCMTRL2.UCParam1.cteIng = 2048
            UCMTRL2.UCParam1.vMax = 2000
            UCMTRL2.UCParam1.vMin = 20

            UCMTRL2.UCParam3.nDec = 1
            UCMTRL2.UCParam3.cteIng = 4096
            UCMTRL2.UCParam3.vMax = 5000
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = 1
            UCMTRL3.UCParam1.cteIng = 2048
            UCMTRL3.UCParam1.vMax = 2000
            UCMTRL3.UCParam1.vMin = 20

            UCMTRL3.UCParam3.nDec = 1
            UCMTRL3.UCParam3.cteIng = 4096
            UCMTRL3.UCParam3.vMax = 5000
            UCMTRL3.UCParam3.vMin = 0
        ElseIf strGama = "A25" Or strGama = "1A" Or (strGama = "5A") Then
            UCMTRL1.UCParam1.nDec = pNDecCI
            UCMTRL1.UCParam1.cteIng = pCteIng
            ' CInt on TBInf1 raises an error if the box is not numeric. AplicaValors therefore
            ' writes TBInf1 before calling this method.
            UCMTRL1.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

            UCMTRL1.UCParam3.nDec = 1
            UCMTRL1.UCParam3.cteIng = 4096
            UCMTRL1.UCParam3.vMax = 5000
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = pNDecCI
            UCMTRL2.UCParam1.cteIng = pCteIng
            UCMTRL2.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

            UCMTRL2.UCParam3.nDec = 1
            UCMTRL2.UCParam3.cteIng = 4096
            UCMTRL2.UCParam3.vMax = 5000
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = pNDecCI
            UCMTRL3.UCParam1.cteIng = pCteIng
            UCMTRL3.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)

            UCMTRL3.UCParam3.nDec = 1
            UCMTRL3.UCParam3.cteIng = 4096
            UCMTRL3.UCParam3.vMax = 5000
            UCMTRL3.UCParam3.vMin = 0

            ' fPresent values 1, 2 and 3 take the version reported by the device (versioDevice),
            ' and any other state takes the stored Versio string.
            Select Case fPresent(NodeActiu)
                Case 1, 2, 3
                    strVer = Trim(versioDevice(NodeActiu))
                Case Else
                    strVer = Trim(Versio(NodeActiu))
            End Select

            ' The first three characters of the version, as an integer, are compared with the
            ' vLimitFW_SAA threshold. Below it vMin is a tenth of vMax, otherwise a hundredth: a
            ' vMax of 2000 gives 200 or 20. A version shorter than three characters makes
            ' Substring raise.
            If Int(strVer.Substring(0, 3)) < vLimitFW_SAA(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                UCMTRL1.UCParam1.vMin = UCMTRL1.UCParam1.vMax / 10
                UCMTRL2.UCParam1.vMin = UCMTRL2.UCParam1.vMax / 10
                UCMTRL3.UCParam1.vMin = UCMTRL3.UCParam1.vMax / 10
            Else
                UCMTRL1.UCParam1.vMin = UCMTRL1.UCParam1.vMax / 100
                UCMTRL2.UCParam1.vMin = UCMTRL2.UCParam1.vMax / 100
                UCMTRL3.UCParam1.vMin = UCMTRL3.UCParam1.vMax / 100
            End If

        ElseIf strGama = "10A" Then
            UCMTRL1.UCParam1.nDec = 2
            UCMTRL1.UCParam1.cteIng = 1024
            UCMTRL1.UCParam1.vMax = 1000

            UCMTRL1.UCParam3.nDec = 1
            UCMTRL1.UCParam3.cteIng = 4096
            UCMTRL1.UCParam3.vMax = 5000
            UCMTRL1.UCParam3.vMin = 0

            UCMTRL2.UCParam1.nDec = 2
            UCMTRL2.UCParam1.cteIng = 1024
            UCMTRL2.UCParam1.vMax = 1000

            UCMTRL2.UCParam3.nDec = 1
            UCMTRL2.UCParam3.cteIng = 4096
            UCMTRL2.UCParam3.vMax = 5000
            UCMTRL2.UCParam3.vMin = 0

            UCMTRL3.UCParam1.nDec = 2
            UCMTRL3.UCParam1.cteIng = 1024
            UCMTRL3.UCParam1.vMax = 1000

            UCMTRL3.UCParam3.nDec = 1
            UCMTRL3.UCParam3.cteIng = 4096
            UCMTRL3.UCParam3.vMax = 5000
            UCMTRL3.UCParam3.vMin = 0

            Select Case fPresent(NodeActiu)
                Case 1, 2, 3
                    strVersio = Trim(versioDevice(NodeActiu))
                Case Else
                    strVersio = Trim(Versio(NodeActiu))
            End Select

            If Int(strVersio.Substring(0, 3)) < vLimitFW_SAA(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                UCMTRL1.UCParam1.vMin = UCMTRL1.UCParam1.vMax / 10
                UCMTRL2.UCParam1.vMin = UCMTRL2.UCParam1.vMax / 10
                UCMTRL3.UCParam1.vMin = UCMTRL3.UCParam1.vMax / 10
            Else
                UCMTRL1.UCParam1.vMin = UCMTRL1.UCParam1.vMax / 100
                UCMTRL2.UCParam1.vMin = UCMTRL2.UCParam1.vMax / 100
                UCMTRL3.UCParam1.vMin = UCMTRL3.UCParam1.vMax / 100
            End If

        End If

        ' UCParam2 gets identical settings for every gama, so this block runs even when Gama
        ' matched none of the branches above.
        UCMTRL1.UCParam2.nDec = 1
        UCMTRL1.UCParam2.cteIng = 3200
        UCMTRL1.UCParam2.vMax = "700"
        UCMTRL1.UCParam2.vMin = "430"

        UCMTRL2.UCParam2.nDec = 1
        UCMTRL2.UCParam2.cteIng = 3200
        UCMTRL2.UCParam2.vMax = "700"
        UCMTRL2.UCParam2.vMin = "430"

        UCMTRL3.UCParam2.nDec = 1
        UCMTRL3.UCParam2.cteIng = 3200
        UCMTRL3.UCParam2.vMax = "700"
        UCMTRL3.UCParam2.vMin = "430"

        ' UCHist formats its four values with relay 1's scaling: slot 1 with UCParam1, slots 2 and
        ' 3 both with UCParam2, and slot 4 with UCParam3. emplenaValors encodes TBHist1..4 with
        ' the same parameters, so the pairing must change in both places together.
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec
        UCHist.cteIng2 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec2 = UCMTRL1.UCParam2.nDec
        UCHist.cteIng3 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec3 = UCMTRL1.UCParam2.nDec
        UCHist.cteIng4 = UCMTRL1.UCParam3.cteIng
        UCHist.nDec4 = UCMTRL1.UCParam3.nDec
    End Sub

    ''' <summary>
    ''' Polls live values. It calls LogDades until it returns 0 or intents reaches 4, then either
    ''' shows the values on UCDisplay or marks the node as unreachable and stops polling.
    ''' </summary>
    Public Sub log()
        Dim respLog As Integer
        Dim aux As Integer

        ' intents is shared and the loop body never changes it. Ending the loop after repeated
        ' failures therefore depends on LogDades advancing the counter.
        intents = 0
        Do While intents < 4
            respLog = LogDades()
            Select Case respLog
                ' Every non-zero result falls through an empty case, so the loop simply tries
                ' again. The cases only document the failure codes.
                Case 0 'Correcte
                    Exit Do
                Case 1 'No Device
                Case 2 'Device Error
                Case 3 ' Device TimeOut
                Case 4 'CheckSum Error
                Case 5 'Reception Timer1, pot ser que no s'hagi arribat a produir
                        'l'esdeveniment que dispara la petició
                Case 6 'No rep char EQ, Error
            End Select
        Loop

        ' ValorsLog is read from index 1 as three two-byte values, for UCParam1, UCParam2 and
        ' UCParam3 of relay 1. Each pair is combined with AgrupaHexValues and then formatted with
        ' that parameter's scaling.
        If intents < 4 Then
            aux = 1
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(aux)), CByte(ValorsLog(aux + 1))), UCMTRL1.UCParam1)
            aux = aux + 2
            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(aux)), CByte(ValorsLog(aux + 1))), UCMTRL1.UCParam2)
            aux = aux + 2
            UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(aux)), CByte(ValorsLog(aux + 1))), UCMTRL1.UCParam3)
            aux = aux + 2
            ' The seventh byte is passed to Dec2Bin, and its bit8, bit16 and bit32 results set the
            ' three relay status indicators.
            Dec2Bin(ValorsLog(aux))
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32
            ' State 6 is what a failed poll sets below. The first successful poll afterwards moves
            ' the node to state 3, clears the caption name and marks it unsaved.
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' After the failed attempts the caption shows msg(18), the node enters state 6, and
            ' pooling is switched off with the button icon reset, so polling does not keep
            ' failing.
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Close raises SAA_Closing, so the unsaved-log and unsaved-data prompts still apply and can
    ''' cancel the close.
    ''' </summary>
    Public Sub tanca()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs every validator without stopping at the first failure, so each one gets its chance to
    ''' report. It returns False if any validator returned False. strDescrErrors is cleared first.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim Resp As Boolean
        Dim [Error] As Boolean

        Resp = True
        [Error] = True

        strDescrErrors = ""

        [Error] = UCInfoGral.controlValParametre(0)
        If [Error] = False Then
            Resp = False
        End If

        If es420(NodeActiu) = True Then
            ' Only the 4-20 parameter selected in UC420 is validated, against the matching relay 1
            ' UCParam. If nothing is selected (index -1), [Error] keeps the result from
            ' UCInfoGral.
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    [Error] = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case 1
                    [Error] = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                Case 2
                    [Error] = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
            End Select
            If [Error] = False Then
                Resp = False
            End If
        End If

        ' Relay groups are checked only up to NumReles, so controls of relays the model lacks
        ' never fail the check.
        If NumReles(NodeActiu) > 0 Then
            [Error] = UCMTRL1.controlValParametre()
            If [Error] = False Then
                Resp = False
            End If
            [Error] = UCTRL1.controlValParametre(0)
            If [Error] = False Then
                Resp = False
            End If
        End If
        If NumReles(NodeActiu) > 1 Then
            [Error] = UCMTRL2.controlValParametre()
            If [Error] = False Then
                Resp = False
            End If
            [Error] = UCTRL2.controlValParametre(0)
            If [Error] = False Then
                Resp = False
            End If
        End If
        If NumReles(NodeActiu) > 2 Then
            [Error] = UCMTRL3.controlValParametre()
            If [Error] = False Then
                Resp = False
            End If
            [Error] = UCTRL3.controlValParametre(0)
            If [Error] = False Then
                Resp = False
            End If
        End If

        VerificaNewDades = Resp
    End Function

    ''' <summary>
    ''' Passes the call on to the nine child controls; TextesCaixes on each of them gets no
    ''' arguments.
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
    ''' Decodes Valors into the form. It reads bytes from idxV = 1 in a fixed order, which is the
    ''' inverse of emplenaValors: history, FE and offset, the 4-20 block, node, interface bytes,
    ''' gama extras, one 26-byte block per relay and older-firmware address bytes. It then pushes
    ''' the decoded values into the controls. prenVersio True also copies Versio into txtVersio.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)
        Dim aux As Boolean

        aux = False

        Me.LblModel.Text = Model(NodeActiu)
        If prenVersio = True Then Me.UCInfoGral.txtVersio.Text = Versio(NodeActiu)

#Region "Valor Màxims i Mínims univariable"
        ' idxV is a shared cursor into Valors, starting at 1. Every read below advances it by
        ' exactly one, so adding, dropping or reordering a read shifts every field after it.
        idxV = 1
#End Region

        '**************Updates nous SAA-------------
        vHistMaxI_2 = CByte(Valors(idxV))
        ' The first eight bytes are four history pairs, always read and always in the order MaxI,
        ' MaxF, MinF, MaxCC.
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
        vHistMaxCC_2 = CByte(Valors(idxV))
        idxV += 1
        vHistMaxCC_1 = CByte(Valors(idxV))
        idxV += 1
        ' FE and offset bytes exist only when esGama is above 1. They go into Int32 fields without
        ' CByte.
        If esGama(NodeActiu) > 1 Then
            vFE2 = Valors(idxV)
            idxV += 1
            vFE1 = Valors(idxV)
            idxV += 1
            vOFS2 = Valors(idxV)
            idxV += 1
            vOFS1 = Valors(idxV)
            idxV += 1
        End If
        '**************Updates nous SAA-------------

        If es420(NodeActiu) = True Then

            ' The 4-20 block holds 13 bytes: three pairs of two-byte values (I, F, CC), each with
            ' a 4 mA value followed by a 20 mA value, then one flag byte. It is present only when
            ' es420 is True.
            vI4mA_2 = CByte(Valors(idxV))
            idxV += 1
            vI4mA_1 = CByte(Valors(idxV))
            idxV += 1
            vI4mA = AgrupaHexValues(vI4mA_2, vI4mA_1)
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

            vFlagLlC = CByte(Valors(idxV))
            idxV += 1

        End If

        ' The node byte is kept in vNode for display and also stored in nNode for the active node.
        vNode = CByte(Valors(idxV))
        idxV += 1
        nNode(NodeActiu) = vNode

        ' vIdBlPant packs three choices: bits 0-1 the language (Mod 4), bit 2 the lock and bits
        ' 3-6 the screen. For example, 29 gives language 1, lock (29 And 4) / 4 = 1 and screen (29
        ' And &H78) / 8 = 3.
        vIdBlPant = CByte(Valors(idxV))
        idxV += 1

        ' vAcReLlaç holds the refresh choice in bits 2-3 and the 4-20 selection from bit 4 up. For
        ' example, 36 gives refresh (36 And &HC) / 4 = 1 and selection Int(36 / 16) = 2.
        vAcReLlaç = CByte(Valors(idxV))
        idxV += 1

        If esGama(NodeActiu) > 1 Then

            vMagVar = CByte(Valors(idxV))
            idxV += 1

            ' The first three characters of Versio are compared with vLimitTROM_SAA. At or above
            ' it an extra vUnitVar byte sits between vMagVar and vSigneOffs. Below it that byte is
            ' absent and four address bytes are read at the end instead.
            If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                vUnitVar = CByte(Valors(idxV))
                idxV += 1
            End If

            vSigneOffs = CByte(Valors(idxV))
            idxV += 1

        End If

        'tipo de relé T_Det
        If NumReles(NodeActiu) > 0 Then

#Region "tempos"

            ' Each relay block is 26 bytes: four timer bytes, two configuration bytes, then five
            ' threshold pairs of four bytes each. Note that vConfigR1_1 comes before vConfigR1_2,
            ' unlike the _2-first pairs.
            vTempDetecR1_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR1_1 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR1_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR1_1 = CByte(Valors(idxV))
            idxV += 1

            vConfigR1_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR1_2 = CByte(Valors(idxV))
            idxV += 1

#End Region

            ' Thresholds are read as IMax, IMin, FMax, FMin, CCMax, each Det before Rep.
            ' emplenaValors writes them in the same order from UCParam1, UCParam2 and UCParam3.
            vIMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1

            vIMinDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR1_1 = CByte(Valors(idxV))
            idxV += 1

            vFMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1

            vFMinDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR1_1 = CByte(Valors(idxV))
            idxV += 1

            vCCMaxDetR1_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR1_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR1_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR1_1 = CByte(Valors(idxV))
            idxV += 1

        End If

        'tipo de relé T_Det
        If NumReles(NodeActiu) > 1 Then

#Region "tempos"

            ' Relay 2's block starts right after relay 1's, so it is read only when NumReles is
            ' above 1.
            vTempDetecR2_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR2_1 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR2_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR2_1 = CByte(Valors(idxV))
            idxV += 1

            vConfigR2_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR2_2 = CByte(Valors(idxV))
            idxV += 1

#End Region

            vIMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1

            vIMinDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR2_1 = CByte(Valors(idxV))
            idxV += 1

            vFMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1

            vFMinDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR2_1 = CByte(Valors(idxV))
            idxV += 1

            vCCMaxDetR2_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR2_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR2_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR2_1 = CByte(Valors(idxV))
            idxV += 1

        End If

        'tipo de relé T_Det
        If NumReles(NodeActiu) > 2 Then

#Region "tempos"

            ' Relay 3's block follows relay 2's and is read only when NumReles is above 2.
            vTempDetecR3_2 = CByte(Valors(idxV))
            idxV += 1
            vTempDetecR3_1 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR3_2 = CByte(Valors(idxV))
            idxV += 1
            vTempReposR3_1 = CByte(Valors(idxV))
            idxV += 1

            vConfigR3_1 = CByte(Valors(idxV))
            idxV += 1
            vConfigR3_2 = CByte(Valors(idxV))
            idxV += 1

#End Region

            vIMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1

            vIMinDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vIMinRepR3_1 = CByte(Valors(idxV))
            idxV += 1

            vFMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1

            vFMinDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vFMinRepR3_1 = CByte(Valors(idxV))
            idxV += 1

            vCCMaxDetR3_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxDetR3_1 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR3_2 = CByte(Valors(idxV))
            idxV += 1
            vCCMaxRepR3_1 = CByte(Valors(idxV))
            idxV += 1

        End If

        ' This is the older-firmware case of the test above: two pairs of address bytes follow the
        ' relay blocks, but only for esGama above 1. The first pair selects the displayed unit
        ' further down.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            If esGama(NodeActiu) > 1 Then

                vAddrTxtUnt_1 = CByte(Valors(idxV))
                idxV += 1
                vAddrtxtUnt_2 = CByte(Valors(idxV))
                idxV += 1

                vAddrTxtMag_1 = CByte(Valors(idxV))
                idxV += 1
                vAddrTxtMag_2 = CByte(Valors(idxV))
                idxV += 1

            End If
        End If

        ' The node box is editable only when the seventh character of Model is 8. CDbl raises an
        ' error if that character is not numeric.
        Me.UCInfoGral.txtNode.Text = vNode
        Me.UCInfoGral.txtNode.Enabled = False
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then Me.UCInfoGral.txtNode.Enabled = True

        ' Order matters here. TBInf1 must be filled before selExtremsSegonsGama, because that
        ' method reads it for vMax. The offset must be formatted after it, because it uses the
        ' UCParam1 scaling that call sets.
        If esGama(NodeActiu) > 1 Then
            vFE = AgrupaHexValues(vFE2, vFE1)
            Me.UCInfoGral.TBInf1.Text = AdaptaValorsVisualitzacio(vFE, 1, 1, 0)

            cteIng = FE2CteIng_AC(vFE)
            nDecCI = FE2ndec(vFE)
            selExtremsSegonsGama(nDecCI, cteIng)

            vOffs = AgrupaHexValues(vOFS2, vOFS1)
            Me.UCInfoGral.TBInf2.Text = AdaptaValorsVisualitzacio(vOffs, UCMTRL1.UCParam1)
            ' The sign prefix is required: emplenaValors strips the first character of TBInf2
            ' before encoding and tests it for "-" to set bit 0 again.
            If vSigneOffs And &H1 Then
                Me.UCInfoGral.TBInf2.Text = "-" & Me.UCInfoGral.TBInf2.Text
            Else
                Me.UCInfoGral.TBInf2.Text = "+" & Me.UCInfoGral.TBInf2.Text
            End If
        Else
            ' Models with esGama 1 or less have no FE bytes, so the defaults 0 and 16384 are used.
            ' Those only matter for the gamas that read TBInf1.
            selExtremsSegonsGama()
        End If

        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then Me.UCInfoGral.txtNode.Enabled = True

        Me.UCInterf.CMBIdioma.SelectedIndex = -1
        ' Language is bits 0-1 of vIdBlPant. The combo holds exactly four entries (see
        ' LoadInstancia), so Mod 4 always yields a valid index.
        Me.UCInterf.CMBIdioma.Text = Me.UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)
        Me.UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()
        ' (vIdBlPant And 4) / 4 yields 0 or 1, picking the first or second lock entry.
        Me.UCInterf.CMBBloqueig.Text = Me.UCInterf.CMBBloqueig.Items((vIdBlPant And &H4) / 4)
        Me.UCInterf.CMBRefresc.Text = Me.UCInterf.CMBRefresc.Items(Int((vAcReLlaç And &HC) / 4))

        If es420(NodeActiu) = True Then
            'S'enten que un SAA ha de venir amb 4-20mA
            Me.UC420.Lbl4mA.Text = msg(75) & "- 4mA"
            Me.UC420.Lbl20mA.Text = msg(75) & "- 20mA"
        End If

#Region "Choose the unit properly"

        ' Older firmware with esGama 3 or 4 recognises the unit only when both address bytes match
        ' the KAMP pair (item 1) or the AMP pair (item 0). Any other pair sets aux and shows an
        ' error instead of a unit. Other gamas above 1 keep the combo text as it is.
        If esGama(NodeActiu) > 1 Then
            If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                If esGama(NodeActiu) = 3 Or esGama(NodeActiu) = 4 Then
                    If vAddrtxtUnt_2 = SAA_AddUnitIntKAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtUnt_1 = SAA_AddUnitIntKAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                        Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items(1)
                    ElseIf vAddrtxtUnt_2 = SAA_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtUnt_1 = SAA_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                        Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items(0)
                    Else
                        aux = True
                    End If
                End If
                ' The error message lists msg(136) to msg(142) with the model and version. A node
                ' whose data came from the device (states 1-3) is also moved to state 6, which
                ' disables saving and sending in controlMenusDev.
                If aux = True Then
                    Dim strMsg As String

                    strMsg = msg(136)
                    If (fPresent(NodeActiu) = 1) Or (fPresent(NodeActiu) = 2) Or (fPresent(NodeActiu) = 3) Then
                        strMsg = strMsg & vbNewLine & msg(137)
                        fPresent(NodeActiu) = 6
                    End If
                    strMsg = strMsg & vbNewLine & msg(138) & ":"
                    strMsg = strMsg & vbNewLine & vbNewLine & msg(141) & "1.6.1"
                    strMsg = strMsg & vbNewLine & msg(142) & Model(NodeActiu) & ": " & Versio(NodeActiu)
                    MsgBox(strMsg)
                Else
                    If esGama(NodeActiu) > 1 Then Me.UCDisplay.LblUnit01.Text = Me.UCInfoGral.CMBInf4.Text
                End If
            Else
                ' Newer firmware stores the unit directly as an index in bits 0-1 of vUnitVar, so
                ' no address matching is needed.
                Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items(vUnitVar And &H3)
                Me.UCDisplay.LblUnit01.Text = Me.UCInfoGral.CMBInf4.Text
            End If
#Region "casos especiales"
        ElseIf Model(NodeActiu).Substring(9).ToUpper = "10A" Then
            ' Models with esGama 1 or less take their unit from the gama suffix of Model (from the
            ' tenth character on): "10A" appends txt(47) to each UCParam1 title and the display
            ' unit, and anything else appends txt(48).
            Me.UCMTRL1.UCParam1.LblTitol.Text = Me.UCMTRL1.UCParam1.LblTitol.Text + "(" + txt(47) + ")"
            Me.UCMTRL2.UCParam1.LblTitol.Text = Me.UCMTRL2.UCParam1.LblTitol.Text + "(" + txt(47) + ")"
            Me.UCMTRL3.UCParam1.LblTitol.Text = Me.UCMTRL3.UCParam1.LblTitol.Text + "(" + txt(47) + ")"
            Me.UCDisplay.LblUnit01.Text = txt(47)
        Else
            Me.UCMTRL1.UCParam1.LblTitol.Text = Me.UCMTRL1.UCParam1.LblTitol.Text + "(" + txt(48) + ")"
            Me.UCMTRL2.UCParam1.LblTitol.Text = Me.UCMTRL2.UCParam1.LblTitol.Text + "(" + txt(48) + ")"
            Me.UCMTRL3.UCParam1.LblTitol.Text = Me.UCMTRL3.UCParam1.LblTitol.Text + "(" + txt(48) + ")"
            Me.UCDisplay.LblUnit01.Text = txt(48)
#End Region
        End If

#End Region

        ' Screen is bits 3-6 of vIdBlPant. It is set here, after the unit handling, from the same
        ' byte used for language and lock.
        Me.UCInterf.CMBPantalla.Text = Me.UCInterf.CMBPantalla.Items(Int((vIdBlPant And &H78) / 8))

#Region "Valors HISTòric de MÀxims i MÍnims"

        'maximos, minimos
        vHistMaxI = AgrupaHexValues(vHistMaxI_2, vHistMaxI_1)
        ' Each history pair is combined into a string and handed to UCHist, which formats it with
        ' the scaling copied in by selExtremsSegonsGama.
        UCHist.vHist1 = vHistMaxI
        vHistMaxF = AgrupaHexValues(vHistMaxF_2, vHistMaxF_1)
        UCHist.vHist2 = vHistMaxF
        vHistMinF = AgrupaHexValues(vHistMinF_2, vHistMinF_1)
        UCHist.vHist3 = vHistMinF
        vHistMaxCC = AgrupaHexValues(vHistMaxCC_2, vHistMaxCC_1)
        UCHist.vHist4 = vHistMaxCC

#End Region

#Region "Valors 4-20 mA"
        If es420(NodeActiu) = True Then
            Me.UC420.CMBSel420.Text = Me.UC420.CMBSel420.Items(Int(vAcReLlaç / 16))

            Dim vAux As Double
            vAux = Int(vAcReLlaç / 16)

            Select Case vAux
                Case 0
                    Me.UC420.v4mA = vI4mA
                    Me.UC420.v20mA = vI20mA
                Case 1
                    Me.UC420.v4mA = vF4mA
                    Me.UC420.v20mA = vF20mA
                Case 2
                    Me.UC420.v4mA = vCC4mA
                    Me.UC420.v20mA = vCC20mA
            End Select

        End If
#End Region

        'Configuració RELE 1
        If NumReles(NodeActiu) > 0 Then
#Region "Relé 1"

            ' The first configuration byte holds the timer choices. bit1 clear means detection is
            ' delayed and bit8 clear means reset is delayed. bit2/bit4 and bit16/bit32 pick
            ' entries 0-2 of the two range combos, and bit64 and bit128 choose the two UcStR
            ' combos.
            Dec2Bin(vConfigR1_1)
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8

            ' If bit2 and bit4 (or bit16 and bit32) are both set, none of the three tests matches
            ' and the combo keeps its previous text.
            If bit2 = False And bit4 = False Then Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items(0)
            If bit2 = True And bit4 = False Then Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items(1)
            If bit2 = False And bit4 = True Then Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items(2)

            If bit16 = False And bit32 = False Then Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items(0)
            If bit16 = True And bit32 = False Then Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items(1)
            If bit16 = False And bit32 = True Then Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items(2)

            If bit64 = False Then
                Me.UCMTRL1.UcStR.CMBAlR.Text = Me.UCMTRL1.UcStR.CMBAlR.Items(0)
            Else
                Me.UCMTRL1.UcStR.CMBAlR.Text = Me.UCMTRL1.UcStR.CMBAlR.Items(1)
            End If
            If bit128 = False Then
                Me.UCMTRL1.UcStR.CMBStR.Text = Me.UCMTRL1.UcStR.CMBStR.Items(0)
            Else
                Me.UCMTRL1.UcStR.CMBStR.Text = Me.UCMTRL1.UcStR.CMBStR.Items(1)
            End If

            ' The second byte holds one disable bit per threshold: bit2 IMax, bit4 IMin, bit8
            ' FMax, bit16 FMin, bit32 CCMax. A clear bit checks the box and enables both text
            ' boxes. Threshold values are loaded either way.
            Dec2Bin(vConfigR1_2)

            vIMaxDetR1 = AgrupaHexValues(vIMaxDetR1_2, vIMaxDetR1_1)
            Me.UCMTRL1.UCParam1.vMaxDet = vIMaxDetR1
            vIMaxRepR1 = AgrupaHexValues(vIMaxRepR1_2, vIMaxRepR1_1)
            Me.UCMTRL1.UCParam1.vMaxRep = vIMaxRepR1
            If bit2 = False Then
                Me.UCMTRL1.UCParam1.CBMax.Checked = True
                Me.UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam1.CBMax.Checked = False
                Me.UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If

            vIMinDetR1 = AgrupaHexValues(vIMinDetR1_2, vIMinDetR1_1)
            Me.UCMTRL1.UCParam1.vMinDet = vIMinDetR1
            vIMinRepR1 = AgrupaHexValues(vIMinRepR1_2, vIMinRepR1_1)
            Me.UCMTRL1.UCParam1.vMinRep = vIMinRepR1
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

            ' Must run after the checkboxes above are set, because algunParamActiu reads them to
            ' decide how the timer boxes are labelled and enabled.
            TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, Me.algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            AnalisiCaixesTDetRi(vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)

#End Region
        End If

        'Configuració RELE 2
        If NumReles(NodeActiu) > 1 Then
#Region "Relé 2"

            ' Relay 2 is decoded from its own two configuration bytes with the same bit meanings
            ' as relay 1.
            Dec2Bin(vConfigR2_1)
            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

            If bit2 = False And bit4 = False Then Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items(0)
            If bit2 = True And bit4 = False Then Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items(1)
            If bit2 = False And bit4 = True Then Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items(2)

            If bit16 = False And bit32 = False Then Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items(0)
            If bit16 = True And bit32 = False Then Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items(1)
            If bit16 = False And bit32 = True Then Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items(2)

            If bit64 = False Then
                Me.UCMTRL2.UcStR.CMBAlR.Text = Me.UCMTRL2.UcStR.CMBAlR.Items(0)
            Else
                Me.UCMTRL2.UcStR.CMBAlR.Text = Me.UCMTRL2.UcStR.CMBAlR.Items(1)
            End If
            If bit128 = False Then
                Me.UCMTRL2.UcStR.CMBStR.Text = Me.UCMTRL2.UcStR.CMBStR.Items(0)
            Else
                Me.UCMTRL2.UcStR.CMBStR.Text = Me.UCMTRL2.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR2_2)

            vIMaxDetR2 = AgrupaHexValues(vIMaxDetR2_2, vIMaxDetR2_1)
            Me.UCMTRL2.UCParam1.vMaxDet = vIMaxDetR2
            vIMaxRepR2 = AgrupaHexValues(vIMaxRepR2_2, vIMaxRepR2_1)
            Me.UCMTRL2.UCParam1.vMaxRep = vIMaxRepR2
            If bit2 = False Then
                Me.UCMTRL2.UCParam1.CBMax.Checked = True
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMax.Checked = False
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            vIMinDetR2 = AgrupaHexValues(vIMinDetR2_2, vIMinDetR2_1)
            Me.UCMTRL2.UCParam1.vMinDet = vIMinDetR2
            vIMinRepR2 = AgrupaHexValues(vIMinRepR2_2, vIMinRepR2_1)
            Me.UCMTRL2.UCParam1.vMinRep = vIMinRepR2
            If bit4 = False Then
                Me.UCMTRL2.UCParam1.CBMin.Checked = True
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMin.Checked = False
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR2 = AgrupaHexValues(vFMaxDetR2_2, vFMaxDetR2_1)
            Me.UCMTRL2.UCParam2.vMaxDet = vFMaxDetR2
            vFMaxRepR2 = AgrupaHexValues(vFMaxRepR2_2, vFMaxRepR2_1)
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

            vFMinDetR2 = AgrupaHexValues(vFMinDetR2_2, vFMinDetR2_1)
            Me.UCMTRL2.UCParam2.vMinDet = vFMinDetR2
            vFMinRepR2 = AgrupaHexValues(vFMinRepR2_2, vFMinRepR2_1)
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

            ' As for relay 1, the timer boxes are refreshed only after relay 2's checkboxes
            ' reflect the decoded disable bits.
            TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, Me.algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)

#End Region
        End If

        'Configuració RELE 3
        If NumReles(NodeActiu) > 2 Then
#Region "Relé 3"

            ' Relay 3 uses the same two-byte decoding, applied to UCTRL3 and UCMTRL3.
            Dec2Bin(vConfigR3_1)
            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8

            If bit2 = False And bit4 = False Then Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items(0)
            If bit2 = True And bit4 = False Then Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items(1)
            If bit2 = False And bit4 = True Then Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items(2)

            If bit16 = False And bit32 = False Then Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items(0)
            If bit16 = True And bit32 = False Then Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items(1)
            If bit16 = False And bit32 = True Then Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items(2)

            If bit64 = False Then
                Me.UCMTRL3.UcStR.CMBAlR.Text = Me.UCMTRL3.UcStR.CMBAlR.Items(0)
            Else
                Me.UCMTRL3.UcStR.CMBAlR.Text = Me.UCMTRL3.UcStR.CMBAlR.Items(1)
            End If
            If bit128 = False Then
                Me.UCMTRL3.UcStR.CMBStR.Text = Me.UCMTRL3.UcStR.CMBStR.Items(0)
            Else
                Me.UCMTRL3.UcStR.CMBStR.Text = Me.UCMTRL3.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR3_2)

            vIMaxDetR3 = AgrupaHexValues(vIMaxDetR3_2, vIMaxDetR3_1)
            Me.UCMTRL3.UCParam1.vMaxDet = vIMaxDetR3
            vIMaxRepR3 = AgrupaHexValues(vIMaxRepR3_2, vIMaxRepR3_1)
            Me.UCMTRL3.UCParam1.vMaxRep = vIMaxRepR3
            If bit2 = False Then
                Me.UCMTRL3.UCParam1.CBMax.Checked = True
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMax.Checked = False
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If

            vIMinDetR3 = AgrupaHexValues(vIMinDetR3_2, vIMinDetR3_1)
            Me.UCMTRL3.UCParam1.vMinDet = vIMinDetR3
            vIMinRepR3 = AgrupaHexValues(vIMinRepR3_2, vIMinRepR3_1)
            Me.UCMTRL3.UCParam1.vMinRep = vIMinRepR3
            If bit4 = False Then
                Me.UCMTRL3.UCParam1.CBMin.Checked = True
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMin.Checked = False
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR3 = AgrupaHexValues(vFMaxDetR3_2, vFMaxDetR3_1)
            Me.UCMTRL3.UCParam2.vMaxDet = vFMaxDetR3
            vFMaxRepR3 = AgrupaHexValues(vFMaxRepR3_2, vFMaxRepR3_1)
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

            vFMinDetR3 = AgrupaHexValues(vFMinDetR3_2, vFMinDetR3_1)
            Me.UCMTRL3.UCParam2.vMinDet = vFMinDetR3
            vFMinRepR3 = AgrupaHexValues(vFMinRepR3_2, vFMinRepR3_1)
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

            vCCMaxDetR3 = AgrupaHexValues(vCCMaxDetR3_2, vCCMaxDetR3_1)
            Me.UCMTRL3.UCParam3.vMaxDet = vCCMaxDetR3
            vCCMaxRepR3 = AgrupaHexValues(vCCMaxRepR3_2, vCCMaxRepR3_1)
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

            ' As for relays 1 and 2, the timer refresh comes after relay 3's checkboxes are set,
            ' since algunParamActiu(3) reads them.
            TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, Me.algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)

#End Region
        End If

    End Sub

    ''' <summary>
    ''' Encodes the form into Valors, byte for byte in the order AplicaValors reads. Valors is
    ''' re-created with ReDim at the length given by extreuLongRAM, so any slot that is skipped but
    ''' still advanced past keeps its default value.
    ''' </summary>
    Public Sub emplenaValors()

        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        idxV = 1

        ' History values are encoded with the same parameters UCHist uses to display them: slots 2
        ' and 3 both with UCParam2.
        emplenaValorsTB(Me.UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        emplenaValorsTB(Me.UCHist.TBHist2.Text, UCMTRL1.UCParam2)
        emplenaValorsTB(Me.UCHist.TBHist3.Text, UCMTRL1.UCParam2)
        emplenaValorsTB(Me.UCHist.TBHist4.Text, UCMTRL1.UCParam3)

        If esGama(NodeActiu) > 1 Then
            ' TBInf1 is encoded with the fixed arguments 1, 1, 0, matching its display in
            ' AplicaValors. TBInf2 is encoded without its first character, which is the sign
            ' written back at the sign byte further down.
            emplenaValorsTB(Me.UCInfoGral.TBInf1.Text, 1, 1, 0)
            emplenaValorsTB(Me.UCInfoGral.TBInf2.Text.Substring(1), UCMTRL1.UCParam1)
        End If

        If es420(NodeActiu) = True Then

            ' For each of the three measurements, the one selected in UC420 is taken from the
            ' typed boxes and sets vFlagLlC to 6, 5 or 4. The others are formatted from their
            ' stored strings and re-encoded, so they go back unchanged.
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                    emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                    vFlagLlC = 6
                Case Else
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vI4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vI20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End Select

            Select Case UC420.CMBSel420.SelectedIndex
                Case 1
                    emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                    emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                    vFlagLlC = 5
                Case Else
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End Select

            Select Case UC420.CMBSel420.SelectedIndex
                Case 2
                    emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
                    emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)
                    vFlagLlC = 4
                Case Else
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vCC4mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
                    emplenaValorsTB(AdaptaValorsVisualitzacio(vCC20mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
            End Select

            Valors(idxV) = vFlagLlC
            idxV += 1

        End If

        ' The node number is written from the text box as it stands; validation runs before this
        ' in the send and save paths.
        Valors(idxV) = Me.UCInfoGral.txtNode.Text
        idxV += 1

        ' Inverse of the vIdBlPant decoding. For example, language 1, lock 1 and screen 3 give 1
        ' Or 4 Or 24 = 29.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)
        idxV += 1

        ' Refresh goes in bits 2-3 and the 4-20 selection from bit 4 up. Bits 0-1 of this byte are
        ' always written as 0.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBRefresc.SelectedIndex * 4

        If es420(NodeActiu) = True Then Valors(idxV) = Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * 16)
        idxV += 1

        If esGama(NodeActiu) > 1 Then
            If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                ' In the older layout this byte holds the unit index only for esGama 3 or 4. For
                ' other gamas the slot is skipped, and the unit goes into the trailing address
                ' bytes instead.
                If esGama(NodeActiu) = 3 Or esGama(NodeActiu) = 4 Then Valors(idxV) = UCInfoGral.CMBInf4.SelectedIndex * &H1
                idxV += 1
            Else
                ' The newer layout writes three bytes, where the older one writes two: vMagVar as
                ' read, the unit index, then the sign byte.
                Valors(idxV) = vMagVar
                idxV += 1
                Valors(idxV) = UCInfoGral.CMBInf4.SelectedIndex
                idxV += 1
            End If
            ' Only a leading "-" sets bit 0; "+" leaves the sign byte at its default after ReDim.
            If Me.UCInfoGral.TBInf2.Text.Substring(0, 1) = "-" Then Valors(idxV) = Valors(idxV) Or &H1
            idxV += 1

        End If

        If NumReles(NodeActiu) > 0 Then

            ' The timer values are encoded first, ahead of the configuration bytes. AplicaValors
            ' reads four timer bytes at this point.
            emplenaValorsTB_TMR(UCTRL1, True)

            ' Example: MDet 1, GDet 2, MRep 0, GRep 1, AlR 0, StR 1 give 1 + 4 + 0 + 16 + 0 + 128
            ' = 149. Decoding sets bit1, so detection is not delayed, picks GDet item 2 and GRep
            ' item 1, and sets StR to item 1.
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            ' A set bit disables the item. bit 1 means no threshold is active at all. With only
            ' UCParam1 max checked, the byte is &H4 + &H8 + &H10 + &H20 = 60.
            Valors(idxV) = 0
            If algunParamActiu(1) = False Then Valors(idxV) = Valors(idxV) Or &H1
            If UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If UCMTRL1.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8
            If UCMTRL1.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10
            If UCMTRL1.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV += 1

            ' The ten threshold values go out in the order AplicaValors reads them: UCParam1 max
            ' and min pairs, UCParam2 max and min pairs, UCParam3 max pair.
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)

            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxDet.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMaxRep.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMinDet.Text, UCMTRL1.UCParam2)
            emplenaValorsTB(UCMTRL1.UCParam2.TBMinRep.Text, UCMTRL1.UCParam2)

            emplenaValorsTB(UCMTRL1.UCParam3.TBMaxDet.Text, UCMTRL1.UCParam3)
            emplenaValorsTB(UCMTRL1.UCParam3.TBMaxRep.Text, UCMTRL1.UCParam3)

        End If

        If NumReles(NodeActiu) > 1 Then

            ' Relay 2's block has the same layout and is written only when the model has at least
            ' two relays.
            emplenaValorsTB_TMR(UCTRL2, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            Valors(idxV) = 0
            If algunParamActiu(2) = False Then Valors(idxV) = Valors(idxV) Or &H1
            If UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If UCMTRL2.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8
            If UCMTRL2.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10
            If UCMTRL2.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV += 1

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)

            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxDet.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMaxRep.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMinDet.Text, UCMTRL2.UCParam2)
            emplenaValorsTB(UCMTRL2.UCParam2.TBMinRep.Text, UCMTRL2.UCParam2)

            emplenaValorsTB(UCMTRL2.UCParam3.TBMaxDet.Text, UCMTRL2.UCParam3)
            emplenaValorsTB(UCMTRL2.UCParam3.TBMaxRep.Text, UCMTRL2.UCParam3)

        End If

        If NumReles(NodeActiu) > 2 Then

            ' Relay 3's block follows and is written only when the model has three relays.
            emplenaValorsTB_TMR(UCTRL3, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            Valors(idxV) = 0
            If algunParamActiu(3) = False Then Valors(idxV) = Valors(idxV) Or &H1
            If UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If UCMTRL3.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8
            If UCMTRL3.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10
            If UCMTRL3.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV += 1

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)

            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxDet.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMaxRep.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMinDet.Text, UCMTRL3.UCParam2)
            emplenaValorsTB(UCMTRL3.UCParam2.TBMinRep.Text, UCMTRL3.UCParam2)

            emplenaValorsTB(UCMTRL3.UCParam3.TBMaxDet.Text, UCMTRL3.UCParam3)
            emplenaValorsTB(UCMTRL3.UCParam3.TBMaxRep.Text, UCMTRL3.UCParam3)

        End If

        ' Older-firmware models with esGama above 1 end with two address pairs. The first encodes
        ' the chosen unit: esGama 5 offers three choices (mA, A, kA pairs by index 0-2), esGama 3
        ' and 4 offer two (A, kA). The second pair is always the SAA_AddTxtIntensitat addresses.
        If esGama(NodeActiu) > 1 Then
            If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                If esGama(NodeActiu) = 5 Then
                    Select Case UCInfoGral.CMBInf4.SelectedIndex
                        Case 0
                            Valors(idxV) = SAA_AddUnitIntmAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                            Valors(idxV) = SAA_AddUnitIntmAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                        Case 1
                            Valors(idxV) = SAA_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                            Valors(idxV) = SAA_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                        Case 2
                            Valors(idxV) = SAA_AddUnitIntKAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                            Valors(idxV) = SAA_AddUnitIntKAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                    End Select
                ElseIf esGama(NodeActiu) = 3 Or esGama(NodeActiu) = 4 Then
                    Select Case UCInfoGral.CMBInf4.SelectedIndex
                        Case 0
                            Valors(idxV) = SAA_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                            Valors(idxV) = SAA_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                        Case 1
                            Valors(idxV) = SAA_AddUnitIntKAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                            Valors(idxV) = SAA_AddUnitIntKAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV += 1
                    End Select
                End If
                Valors(idxV) = SAA_AddTxtIntensitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                idxV += 1
                Valors(idxV) = SAA_AddTxtIntensitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                idxV += 1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enables menus from the node state: state 6 blocks saving, file recovery, editing and sending
    ''' to the device, and state 4 blocks every device operation. This also re-enables the three top
    ''' menus that deshabilitaMenuLocal turned off.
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
    ''' Used during device transfers so the user cannot start a second operation. controlMenusDev
    ''' turns these menus back on afterwards.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the configuration from the device. When advice is True and the node is unsaved, the
    ''' user can save first or cancel. The read runs in the intents-bounded loop; success builds the
    ''' form again through NouFormulari with modelTmp and versioTmp.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim aux As Integer
        Dim Resp As MsgBoxResult

        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                Resp = MsgBox(msg(115) & vbNewLine & vbNewLine & msg(116), MsgBoxStyle.YesNoCancel)
                If Resp = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf Resp = MsgBoxResult.Yes Then
                    saveSpecificFile(Me.FileName)
                    ' If the save failed (for example, validation rejected the data), the read is
                    ' abandoned so the unsaved edits are not overwritten.
                    If fSalvat(NodeActiu) = False Then Exit Sub
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        Inici.fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        intents = 0
        Do While intents < 4
            aux = RecuperaDades(False)
            Select Case aux
                Case 0 'Correcte
                    Exit Do
                Case 1 'No Device
                Case 2 'Error Device
                Case 3 'TimeOut
                Case 4 'ChekSumError
                Case 5 'Reception Timer, pot ser que no s'arribi a produir
                        'l'esdeveniment que dispara la petició
                Case 6 'No rep char EQ, Error
            End Select
        Loop

        ' Anything below 4 means the loop left through a 0 result.
        If intents < 4 Then
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            ' Marking the failed node as saved keeps SAA_Closing from asking to save a form whose
            ' data never arrived.
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        ' Whatever the result, inputs are re-enabled and the toolbar and menus are recomputed from
        ' the possibly changed fPresent state.
        Inici.fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()
    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, encodes with emplenaValors and sends through EnviaDades
    ''' until it returns 0 or intents reaches 4. Unlike a failed read, a failed send leaves fPresent
    ''' unchanged.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim Resp As MsgBoxResult

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        Resp = MsgBox(msg(121), MsgBoxStyle.YesNo)
        If Resp = MsgBoxResult.Yes Then
            Dim aux As Integer
            Me.Cursor = Cursors.WaitCursor
            Inici.fPrincipal.desHabilitaControlsEntrada(True)
            deshabilitaMenuLocal()
            emplenaValors()
            intents = 0
            Do While intents < 4
                ' The length passed is the same extreuLongRAM value emplenaValors used to size
                ' Valors, so the whole encoded array is sent.
                aux = EnviaDades(TSAA_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
                Select Case aux
                    Case 0 'Correcte
                        Exit Do
                    Case 1 'No Device
                    Case 2 'Error Device
                    Case 3 'TimeOut
                    Case 4 'ChekSumError
                    Case 5 'Reception Timer, pot ser que no s'arribi a produir
                        'l'esdeveniment que dispara la petició
                    Case 6 'No rep EQ
                    Case 7 'No ha rebut SE
                    Case 8 'Memeòria plena
                End Select
            Loop

            If intents < 4 Then
                ' After a successful send, Valors is decoded back into the controls, so the form
                ' shows exactly the encoded values. False leaves the version text alone.
                Call AplicaValors(False)
            Else
                Me.Cursor = Cursors.Default
                MsgBox(msg(102))
            End If
            Me.Cursor = Cursors.Default
            Inici.fPrincipal.desHabilitaControlsEntrada(False)
            controlMenusDev()
        End If
    End Sub

    ''' <summary>
    ''' MnuGuardar passes the current FileName and MnuGuardarCom passes Nothing. Validation runs
    ''' first, and a failing form shows its errors and is not saved.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim str2 As String

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        emplenaValors()
        str2 = savefile(str)
        ' In Visual Basic a string compared with Nothing by <> treats Nothing as "", so both a
        ' Nothing result and an empty one count as no file written. fSalvat then stays False.
        If str2 <> Nothing Then
            fSalvat(NodeActiu) = True
            Me.FileName = str2
            modTreeViewNode(Me.FileName, NodeActiu)
        End If
    End Sub

    ''' <summary>
    ''' UCParam1 and UCParam2 get both min and max thresholds and UCParam3 only a max. These are the
    ''' five checkboxes algunParamActiu tests and the five threshold pairs in each relay block.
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
    ''' Builds the form's controls, applies the node language, and sets the initial enabled state of
    ''' the communication menu and the tabs. SAA_Load calls it before any data is decoded.
    ''' </summary>
    Public Sub LoadInstancia()

#Region "Load UC"
        UCInfoGral.carregaUserControl()
        'UC Interf embedeix UC420 i UCHist
        '---------------------------------
        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)
        '---------------------------------
        carregaTabMTreball()
        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()

#End Region

        canviIdiomaFormulari("SAA", Idioma, NodeActiu)
        TextesCaixes()

        ' Exactly four language entries are added, in a fixed order, because AplicaValors selects
        ' the language with vIdBlPant Mod 4.
        Me.UCInterf.CMBIdioma.Items.Clear()
        Me.UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        Me.UCInterf.CMBIdioma.Items.Add("ENGLISH")
        Me.UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        Me.UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

#Region "SubMenu Comunicacions"

        ' The communication menu is disabled in offline mode or when fromLoad is set.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            Me.MnuComm.Enabled = False

        ElseIf fPresent(NodeActiu) = 1 Then
        End If
#End Region

#Region "CEC"
        ' The fourth character of Model, upper-cased, decides whether ctrlOpAparellCec is applied
        ' to this form; Q and U do.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If
#End Region

        Dim i As Integer
        ' Outside edit mode every tab except TPLog is disabled. TPLog is enabled only for nodes in
        ' states 1-3, whose data came from the device.
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(i).Enabled = True
                Else
                    Me.TabControl.TabPages(i).Enabled = False
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Enters edit mode: marks the node unsaved, snapshots the current controls into Valors, and
    ''' enables every tab but the log. surtDeEdicio(False) decodes that same Valors to undo the
    ''' edits.
    ''' </summary>
    Public Sub entraEnEdicio()
        Dim aux As Integer


        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False
        emplenaValors()

        For aux = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(aux).Name <> "TPLog" Then
                Me.TabControl.TabPages(aux).Enabled = True
            Else
                Me.TabControl.TabPages(aux).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Leaves edit mode. With aceptat False it restores the snapshot and re-runs the validators to
    ''' refresh their state, ignoring their results. With aceptat True it returns False and stays in
    ''' edit mode if validation fails.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
        Dim aux As Integer


        If aceptat = False Then
            AplicaValors(False)

            ' Validators are called with indices 1, 2 and 3 here, while VerificaNewDades calls
            ' UCInfoGral with 0.
            UCInfoGral.controlValParametre(1)
            UCInfoGral.controlValParametre(2)
            UCInfoGral.controlValParametre(3)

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
                surtDeEdicio = False
                Exit Function
            End If
        End If

        ' Only reached on success. The edit menus flip back, and the tabs return to the read-only
        ' state LoadInstancia sets.
        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        For aux = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(aux).Name <> "TPLog" Then
                Me.TabControl.TabPages(aux).Enabled = False
            Else
                ' Unlike LoadInstancia, the log tab is not disabled for other states here. It
                ' stays disabled because entraEnEdicio disabled it.
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(aux).Enabled = True
                End If
            End If
        Next
        surtDeEdicio = True
    End Function

#Region "Controls de formularis"

    ''' <summary>
    ''' The menu handlers below pass straight through to the form's methods or to the module-level
    ''' edit routines.
    ''' </summary>
    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        Call sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        recuperarFitxer("SAA", Me.LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        Call saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        ' Passing Nothing sends an empty name to savefile, whereas MnuGuardar passes the current
        ' FileName.
        Call saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        Call tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        Call RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Clearing the selection first means setting TPLog always raises SelectedIndexChanged,
        ' even if TPLog was already selected. The handler ignores the intermediate -1.
        Me.TabControl.SelectedIndex = -1
        Me.TabControl.SelectedTab = TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' Editing goes through entraEnEdicioGeneral, and the two menus below go through
        ' surtDeEdicioGeneral with True to apply and False to cancel.
        Call entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        Call surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        Call surtDeEdicioGeneral(False)
    End Sub

#End Region

    ''' <summary>
    ''' When the timer tab is shown, the timer boxes of each relay the model has are refreshed.
    ''' Threshold checkboxes changed on another tab alter what algunParamActiu returns.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' Ignores the -1 selection that MnuInspector_Click sets on purpose, since SelectedTab is
        ' Nothing then.
        If TabControl.SelectedIndex = -1 Then Exit Sub
        tabControlChanges(TabControl)
        If TabControl.SelectedTab.Name = "TPTimer" Then

            If NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, Me.algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                AnalisiCaixesTDetRi(vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
            End If

            If NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, Me.algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
            End If

            If NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, Me.algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)

            End If
        End If
    End Sub
End Class
