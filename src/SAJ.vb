' Windows form that edits the settings of one device node with up to three relays, moving them
' between on-screen user controls and the shared byte buffer Valors. AplicaValors decodes Valors
' from index 1 into the controls, and emplenaValors rebuilds Valors from the controls in the same
' order, so the two must always be changed together. A string comparison of the firmware version
' against vLimitTROM_SAJ chooses between two buffer layouts in both directions.
' RecuperaDadesFromDevice, sendDadesToDevice and log talk to the device through retry loops
' bounded by the shared counter intents, and saveSpecificFile validates, packs and writes a file.
' Nearly all outside state is indexed by NodeActiu, and Calcul_ctes420, conv2I and conv2M share
' vr40–vr42 when the minimum changes.
Option Strict Off
Option Explicit On 
Partial Public Class SAJ

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Magnitude byte read by AplicaValors. In the older layout its bit fields hold the unit index
    ''' of each magnitude; in the newer layout it is the index of the magnitude itself in CMBInf4.
    ''' </summary>
    Private vMagVar As Byte
    Public IDCMax As String
    Public IDCMin As String
    ''' <summary>
    ''' Set from the full-scale value by FE2CteIng_DC in AplicaValors. Limits are stored as
    ''' value*16384/cteIng (emplenaValors, conv2I, Calcul_ctes420), so it must not be zero.
    ''' </summary>
    Public cteIng As Integer
    ''' <summary>
    ''' Decimal count derived from the full-scale value by FE2ndec; it is the scale of the relay
    ''' limit boxes and of the value shown in the log display.
    ''' </summary>
    Public nDecCI As Integer
    ''' <summary>
    ''' Decimals used for the "IDC" display format, applied to the input current in log and to the
    ''' offset box in AplicaValors.
    ''' </summary>
    Public ndecIDC As Integer = 2
    ''' <summary>
    ''' Copies of the two bytes emplenaValors writes for the historic maximum, taken back out of
    ''' Valors right after they are written.
    ''' </summary>
    Private vin_HMI1, vin_HMI2 As Integer
    Private vFE As String
    ''' <summary>
    ''' The two full-scale bytes. AplicaValors reads vFE2 first and passes it first to
    ''' AgrupaHexValues; emplenaValors writes them in that same order.
    ''' </summary>
    Public vFE1, vFE2 As Integer
    Private vOffs As String
    ''' <summary>
    ''' Raw offset bytes. The sign is not part of them; it is bit 0 of vSigneOffs.
    ''' </summary>
    Private vOffs_1, vOffs_2 As Byte
    Public vOFS1, vOFS2 As Integer
    ''' <summary>
    ''' Bit 0 is the offset sign (set means negative). In the older layout bit 1 also holds the
    ''' frequency unit index and bit 2 the proportion unit index.
    ''' </summary>
    Private vSigneOffs As Byte
    Private vNumDecFE As Byte
    Private vMinim As String
    ''' <summary>
    ''' Raw minimum bytes; the minimum is shown in TBInf3 and feeds Calcul_ctes420.
    ''' </summary>
    Private vMinim_1, vMinim_2 As Byte
    Public vMIN1, vMIN2 As Integer
    ''' <summary>
    ''' Read from Valors only when the node has the 4-20 mA option, and written back unchanged by
    ''' emplenaValors at the same place.
    ''' </summary>
    Private vFlagLlC As Byte
    ''' <summary>
    ''' Copies of the 4 mA and 20 mA bytes written by emplenaValors, taken from the two slots just
    ''' filled.
    ''' </summary>
    Private vin_4ma1, vin_4ma2, vin_20ma1, vin_20ma2 As Integer
    Public vI4mA As String
    ''' <summary>
    ''' 4 mA calibration bytes; only meaningful when es420 is True for the node.
    ''' </summary>
    Private vI4mA_1, vI4mA_2 As Byte
    Public vI20mA As String
    Private vI20mA_1, vI20mA_2 As Byte
    Private vCL1_2, vCL1_1, vCL2_2, vCL2_1 As Byte

    'variables relès 1
    Public vDetRetardadaR1 As Boolean
    ''' <summary>
    ''' vDetRetardadaR1 and this flag are True when bit 0, respectively bit 3, of relay 1's first
    ''' configuration byte is clear. TextesCaixesTempoRi and the two timing analyses read them both
    ''' when values are applied and when the timer tab is opened.
    ''' </summary>
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    ''' <summary>
    ''' Raw detection-time bytes; in Valors the _2 byte comes before the _1 byte.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ''' <summary>
    ''' Hex string built from the two maximum-detection bytes and handed to UCParam1.vMaxDet; the
    ''' other three limits follow the same pattern.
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

    ' variables relès 2
    Public vDetRetardadaR2 As Boolean
    ''' <summary>
    ''' Same layout as relay 1; filled only when NumReles for the node is greater than 1.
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

    'variables relès 3
    Public vDetRetardadaR3 As Boolean
    ''' <summary>
    ''' Same layout as relay 1; filled only when NumReles for the node is greater than 2.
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

    ''' <summary>
    ''' Each NOT_ value is the bitwise Not of the mask above it, so And with it clears just that
    ''' bit: 7 And -3 gives 5. The values 2 and 4 are also the bits emplenaValors sets in a relay's
    ''' second configuration byte when its maximum or minimum check box is cleared.
    ''' </summary>
    Public Const MASC_MAX_CURRENT As Integer = 2
    Public Const NOT_MASC_MAX_CURRENT As Integer = -3
    Public Const MASC_MIN_CURRENT As Integer = 4
    Public Const NOT_MASC_MIN_CURRENT As Integer = -5
    Public Const MASC_MAX_RIZADO As Integer = 32
    Public Const NOT_MASC_MAX_RIZADO As Integer = -33

    ''' <summary>
    ''' Backing field of FileName; empty when the form has no file.
    ''' </summary>
    Private sFileName As String
    ''' <summary>
    ''' Form caption as designed, captured in SAJ_Load and used as the prefix of every title
    ''' FileName builds.
    ''' </summary>
    Private originalName As String
    ''' <summary>
    ''' First argument EnviaDades receives in sendDadesToDevice.
    ''' </summary>
    Public Const TSAJ_TX As Integer = 400

    ''' <summary>
    ''' Constants of the linear map between the stored limits and the 4-20 mA scale, set by
    ''' Calcul_ctes420 and read by conv2I and conv2M.
    ''' </summary>
    Private vr40, vr41, vr42 As Integer

    ''' <summary>
    ''' Setting the name also rebuilds the window title as "caption - NN:name", where NN is the node
    ''' number plus one, padded to two digits.
    ''' </summary>
    Public Property FileName() As String
        Get
            FileName = sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value
            Dim Aux As String
            ' NodeActiu 4 gives "05:", NodeActiu 11 gives "12:".
            Aux = (NodeActiu + 1).ToString
            If (NodeActiu + 1) < 10 Then
                Aux = "0" & Aux
            End If
            Aux = Aux & ":"

            Dim sFile As String
            ' A blank name shows the text msg(16) in place of a file name.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & Aux & msg(16)
            Else
                ' Backslashes are mapped to the platform separator so the last separator is found
                ' on any system; with none, InStrRev returns 0 and the whole string is kept.
                sFile = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Drops the last four characters, so a name is expected to end in a dot and a
                ' three-letter extension: "C:\data\pump.cfg" gives "pump.cfg", then "pump".
                sFile = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(sFile) - 4)
                Me.Text = originalName & " - " & Aux & sFile

            End If
        End Set
    End Property

    ''' <summary>
    ''' True when the minimum or maximum check box of relay nRele is ticked. Any other nRele, or
    ''' neither box ticked, leaves the default False; emplenaValors compares that result with 0.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMin.Checked = True Or _
                UCMTRL1.UCParam1.CBMax.Checked = True Then algunParamActiu = True
            Case 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or _
                UCMTRL2.UCParam1.CBMax.Checked = True Then algunParamActiu = True
            Case 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or _
                UCMTRL3.UCParam1.CBMax.Checked = True Then algunParamActiu = True
        End Select
    End Function

    Private Sub SAJ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run before FileName is first set, because the setter builds the title from
        ' originalName.
        originalName = Me.Text
        FileName = ""

        'size i situacio de la pantalla
        adaptaSizeScreenForm(Me, False)

        ' Loads every user control and decides which tabs are enabled before the tab images are
        ' set.
        LoadInstancia()

        ' Image indexes follow the order of the four tab pages in fPrincipal.TPagImageList.
        TabControl.ImageList = fPrincipal.TPagImageList
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' Two prompts run in order: first for an unsaved log, then for unsaved settings. Cancel on
    ''' either keeps the form open; otherwise the form removes itself and its tree node.
    ''' </summary>
    Private Sub SAJ_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim result As MsgBoxResult

        ' Yes writes the log and goes on; No discards it.
        If Not UCLog.saved Then
            result = MsgBox(Idiomes.msg(149) & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
            If result = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' saveAllFiles 1 answers Yes and 2 answers No for every form, with no dialog.
        If saveAllFiles = 1 Then
            result = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            result = MsgBoxResult.No
        Else
            ' When the settings are saved, result keeps its default value, which is not Cancel, so
            ' closing goes on.
            If fSalvat(NodeActiu) = False Then
                result = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
            End If
            If result = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        'tancar el formulari
        If fSalvat(NodeActiu) = False Then
            ' A Yes still leaves fSalvat False when validation fails or the save dialog is
            ' dismissed; closing is then cancelled so nothing is lost.
            If result = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' The node index is copied before remFormulari runs, and that copy, not NodeActiu, is what
        ' eraseTreeViewNode receives.
        Dim auxI As Integer
        auxI = NodeActiu
        remFormulari()
        eraseTreeViewNode(auxI)

        ' Leaves the configuration edit mode when this form closes during it.
        If modeEdicio = True Then selConfiguracioEdicio(False)

    End Sub

    ''' <summary>
    ''' For gama "A02" only, gives all three relays' parameter controls the decimals, constant and
    ''' limits taken from the full-scale (TBInf1) and minimum (TBInf3) boxes, so those boxes must be
    ''' filled first. For any gama, the historic and 4-20 mA controls then copy the constant and
    ''' decimals from relay 1's parameter control.
    ''' </summary>
    Public Sub selExtremsSegonsGama(ByVal pNDecCI As Integer, ByVal pCteIng As Integer)
        Dim auxs As String
        auxs = Trim(Gama(NodeActiu)).ToUpper
        ' The gama string is trimmed and upper-cased, so " a02" also matches.
        If auxs = "A02" Then
            UCMTRL1.UCParam1.nDec = pNDecCI
            UCMTRL1.UCParam1.cteIng = pCteIng
            UCMTRL1.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)
            UCMTRL1.UCParam1.vMin = CInt(UCInfoGral.TBInf3.Text) * exp10(pNDecCI)

            UCMTRL2.UCParam1.nDec = pNDecCI
            UCMTRL2.UCParam1.cteIng = pCteIng
            UCMTRL2.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)
            UCMTRL2.UCParam1.vMin = CInt(UCInfoGral.TBInf3.Text) * exp10(pNDecCI)

            UCMTRL3.UCParam1.nDec = pNDecCI
            UCMTRL3.UCParam1.cteIng = pCteIng
            UCMTRL3.UCParam1.vMax = CInt(UCInfoGral.TBInf1.Text) * exp10(pNDecCI)
            UCMTRL3.UCParam1.vMin = CInt(UCInfoGral.TBInf3.Text) * exp10(pNDecCI)
        End If

        ' Runs for every gama; outside "A02" it copies whatever relay 1's parameter control
        ' already holds.
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec

        UC420.cteIng = UCMTRL1.UCParam1.cteIng
        UC420.nDec = UCMTRL1.UCParam1.nDec
    End Sub

    ''' <summary>
    ''' Reads live values with LogDades and shows them on UCDisplay. Success also clears a
    ''' failed-communication state; failure puts the form into that state and stops polling.
    ''' </summary>
    Public Sub log()
        Dim ic As Integer

        intents = 0
        ' The loop leaves only when LogDades returns 0 or intents reaches 4; nothing in this loop
        ' changes intents, so the count must advance through the shared variable. Every nonzero
        ' code is treated as a retry.
        While intents < 4
            Select Case LogDades()
                Case 0 'OK
                    Exit While
                Case 1 'TIMEOUT
                Case 2 'RX incompleta
                Case 3 'FRAME incorrect
                Case 4 'CRC incorrecta
                Case 5 'timeout reintents comunicació
                Case 6 'Error d'entrada
            End Select
        End While

        ' intents below 4 means the loop ended on a 0 result.
        If intents < 4 Then
            'correcte
            ic = 1
            ' The first pair is the input current and the second the value in the chosen mode and unit,
            ' which uCInfoGral titles on row 1, on the limit boxes' scale (nDecCI).
            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(ic), ValorsLog(ic + 1)), "IDC", ndecIDC)
            ' Each value takes two entries of ValorsLog, so ic moves by two.
            ic = ic + 2
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(ic), ValorsLog(ic + 1)), cteIng, 16384.0, nDecCI)
            ic = ic + 2
            ' The fifth entry is a status byte: its bits of value 8, 16 and 32 give the states of
            ' relays 1, 2 and 3.
            Dec2Bin(ValorsLog(ic))
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32
            ' fPresent 6 is the value the failure branches in this form assign. A good read
            ' returns the node to 3, clears the title file name and marks the settings unsaved.
            If fPresent(NodeActiu) = 6 Then
                Me.FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' The title shows msg(18) in place of a file name, and the menus then follow fPresent
            ' 6.
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(msg(102))

            ' Stops polling and resets the polling button image so the user must restart it.
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If

        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes through Me.Close, so SAJ_Closing and its save prompts still run.
    ''' </summary>
    Public Sub tanca()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs every validation that applies to this node and returns False if any of them fails. Each
    ''' check runs even after an earlier one has failed.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim OK As Boolean = True
        Dim result As Boolean = True

        ' Emptied before the checks so only errors from this pass are kept.
        StrDescrErrors = ""

        'validar paràmetres de la tabpage general
        result = UCInfoGral.controlValParametre(0)
        If Not result Then OK = False

        ' The 4-20 mA check runs only for nodes with that option and uses relay 1's parameter
        ' control for scaling.
        If es420(NodeActiu) = True Then
            result = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
            If Not result Then OK = False
        End If

        ' Relay checks depend on the relay count: more than 0 checks relay 1, more than 1 relay 2,
        ' more than 2 relay 3.
        If NumReles(NodeActiu) > 0 Then
            result = UCMTRL1.controlValParametre
            If Not result Then OK = False
            result = UCTRL1.controlValParametre(0)
            If Not result Then OK = False
        End If
        If NumReles(NodeActiu) > 1 Then
            result = UCMTRL2.controlValParametre()
            If Not result Then OK = False
            result = UCTRL2.controlValParametre(0)
            If Not result Then OK = False
        End If
        If NumReles(NodeActiu) > 2 Then
            result = UCMTRL3.controlValParametre
            If Not result Then OK = False
            result = UCTRL3.controlValParametre(0)
            If Not result Then OK = False
        End If

        VerificaNewDades = OK
    End Function

    ''' <summary>
    ''' Refreshes the texts of every user control, including all three relay controls whatever the
    ''' relay count.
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
    ''' Decodes Valors, starting at index 1, into the controls. The read order must match
    ''' emplenaValors: historic maximum, full scale, offset, minimum (2 bytes each), optional 4-20
    ''' mA block (5 bytes), node, two interface bytes, magnitude, optional unit byte, sign byte, 14
    ''' bytes per relay, then 4 address bytes for older firmware. With prenversio True the version
    ''' box is also refreshed.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenversio As Boolean)
        Dim hiHaCanviPannel As Boolean
        hiHaCanviPannel = False

        Me.LblModel.Text = Model(NodeActiu)
        If prenversio = True Then UCInfoGral.txtVersio.Text = Versio(NodeActiu)

        ' idxV is a shared cursor; every read advances it by one, so adding or removing a read
        ' moves every field after it.
        idxV = 1
        vHistMaxI_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vHistMaxI_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        ' Example: without the 4-20 mA option and with newer firmware, the node byte is at index
        ' 9, the unit byte at 13, the sign byte at 14, and relay 1 fills indexes 15 to 28.
        vFE2 = CInt(Valors(idxV))
        idxV = idxV + 1
        vFE1 = CInt(Valors(idxV))
        idxV = idxV + 1

        vOffs_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vOffs_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        vMinim_2 = CByte(Valors(idxV))
        idxV = idxV + 1
        vMinim_1 = CByte(Valors(idxV))
        idxV = idxV + 1

        ' Present in the buffer only for nodes with the 4-20 mA option; otherwise these five bytes
        ' are absent and the node byte follows the minimum directly.
        If es420(NodeActiu) = True Then
            vI4mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vI4mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vI20mA_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vI20mA_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vFlagLlC = CByte(Valors(idxV))
            idxV = idxV + 1
        End If

        ' The node number is also stored per node in nNode.
        vNode = CByte(Valors(idxV))
        idxV = idxV + 1
        nNode(NodeActiu) = vNode

        vIdBlPant = CByte(Valors(idxV))
        idxV = idxV + 1
        vAcReLlaç = CByte(Valors(idxV))
        idxV = idxV + 1

        vMagVar = CByte(Valors(idxV))
        idxV = idxV + 1

        ' The first three characters of the version are compared as strings with the limit; at or
        ' above it the buffer holds an explicit unit byte.
        If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then

            vUnitVar = CByte(Valors(idxV))
            idxV = idxV + 1

        End If

        ' The sign byte comes last in the general block for both layouts.
        vSigneOffs = CByte(Valors(idxV))
        idxV = idxV + 1

        ' Each relay block is 14 bytes: detection time, reset time, two configuration bytes, then
        ' maximum-detection, maximum-reset, minimum-detection and minimum-reset values.
        If NumReles(NodeActiu) > 0 Then
            vTempDetecR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempDetecR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vTempReposR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempReposR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            ' Unlike the value pairs, the configuration bytes are read _1 before _2.
            vConfigR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinDetR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinDetR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinRepR1_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinRepR1_1 = CByte(Valors(idxV))
            idxV = idxV + 1

        End If

        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempDetecR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vTempReposR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempReposR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vConfigR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinDetR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinDetR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinRepR2_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinRepR2_1 = CByte(Valors(idxV))
            idxV = idxV + 1

        End If

        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempDetecR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vTempReposR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vTempReposR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vConfigR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vConfigR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMaxRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMaxRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinDetR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinDetR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1

            vIMinRepR3_2 = CByte(Valors(idxV))
            idxV = idxV + 1
            vIMinRepR3_1 = CByte(Valors(idxV))
            idxV = idxV + 1
        End If

        ' Older firmware ends the buffer with two unit-text address bytes and two magnitude-text
        ' address bytes; the magnitude is later recognised by matching the latter pair.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            vAddrTxtUnt_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vAddrtxtUnt_2 = CByte(Valors(idxV))
            idxV = idxV + 1

            vAddrTxtMag_1 = CByte(Valors(idxV))
            idxV = idxV + 1
            vAddrTxtMag_2 = CByte(Valors(idxV))
            idxV = idxV + 1
        End If


        ' ja tenim tots els valors decodificats
        ' ara els carreguem a la interfase

        vFE = AgrupaHexValues(vFE2, vFE1)
        ' Full scale and minimum are shown unscaled (constant 1, factor 1, no decimals).
        UCInfoGral.TBInf1.Text = AdaptaValorsVisualitzacio(vFE, 1, 1, 0)

        vMinim = AgrupaHexValues(vMinim_2, vMinim_1)
        UCInfoGral.TBInf3.Text = AdaptaValorsVisualitzacio(vMinim, 1, 1, 0)

        ' Constant and decimals must be derived from the full scale before selExtremsSegonsGama,
        ' which reads the two boxes just filled.
        cteIng = FE2CteIng_DC(vFE)
        nDecCI = FE2ndec(vFE)

        selExtremsSegonsGama(nDecCI, cteIng)

        ' Shown through UCHist, which now holds the constant and decimals copied in
        ' selExtremsSegonsGama.
        vHistMaxI = AgrupaHexValues(vHistMaxI_2, vHistMaxI_1)
        UCHist.vHist1 = vHistMaxI

        UCInfoGral.txtNode.Text = CStr(vNode)
        UCInfoGral.txtNode.Enabled = False
        ' The seventh character of Model is parsed as a number; only 8 leaves the node box
        ' editable, and a non-numeric character there makes CDbl throw.
        If (CDbl((Model(NodeActiu).Substring(6, 1))) = 8) Then
            UCInfoGral.txtNode.Enabled = True
        End If

        ' The offset bytes hold its size; the sign is added as text from bit 0 of vSigneOffs, and
        ' emplenaValors strips the first character back off, so TBInf2 must always start with a
        ' sign.
        vOffs = AgrupaHexValues(vOffs_2, vOffs_1)
        UCInfoGral.TBInf2.Text = AdaptaValorsVisualitzacio(vOffs, "IDC", 2)
        If vSigneOffs And &H1 Then
            UCInfoGral.TBInf2.Text = "-" & UCInfoGral.TBInf2.Text
        Else : UCInfoGral.TBInf2.Text = "+" & UCInfoGral.TBInf2.Text
        End If

        ' The low two bits of vIdBlPant select the language; items are added in LoadInstancia in
        ' the order these indexes expect.
        UCInterf.CMBIdioma.SelectedIndex = -1
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)

        ' Cleared on every call, so the unit list is rebuilt from scratch below.
        UCInfoGral.CMBInf5.Items.Clear()
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            ' Older firmware stores no magnitude index; the magnitude is found by comparing the
            ' stored text address pair with the pair each SAJ_AddTxt function gives for this
            ' device and firmware.
            If vAddrTxtMag_1 = SAJ_AddTxtCapacitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtCapacitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(51))
                UCInfoGral.CMBInf5.Items.Add(txt(52))
                UCInfoGral.CMBInf5.Items.Add(txt(53))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(0)
                ' Capacity uses bits 0-1 of vMagVar as its unit index, the same bits emplenaValors
                ' fills with no shift.
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar) And &H3)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtVOLUM1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtVOLUM2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(54))
                UCInfoGral.CMBInf5.Items.Add(txt(55))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(1)
                ' Volume uses bit 2. Temperature below uses bits 3-4: vMagVar 16 gives (16 \ 8)
                ' And 3 = 2, the third temperature unit.
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar \ 4) And &H1)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtTemperatura1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtTemperatura2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(40))
                UCInfoGral.CMBInf5.Items.Add(txt(41))
                UCInfoGral.CMBInf5.Items.Add(txt(42))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(2)
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar \ 8) And &H3)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtResistencia1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtResistencia2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(43))
                UCInfoGral.CMBInf5.Items.Add(txt(44))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(3)
                ' Resistance uses bit 5, voltage bit 6 and current bit 7, matching the shifts in
                ' emplenaValors.
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar \ 32) And &H1)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtTensio1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtTensio2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(45))
                UCInfoGral.CMBInf5.Items.Add(txt(46))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(4)
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar \ 64) And &H1)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtIntensitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtIntensitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(57))
                UCInfoGral.CMBInf5.Items.Add(txt(59))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(5)
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vMagVar \ 128) And &H1)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtFrequencia1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtFrequencia2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add(txt(49))
                UCInfoGral.CMBInf5.Items.Add(txt(50))


                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(6)
                ' Frequency and proportion keep their unit index in the sign byte, bits 1 and 2,
                ' since vMagVar has no bits left.
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items((vSigneOffs \ 2) And &H1)

            ElseIf vAddrTxtMag_1 = SAJ_AddTxtProporcio1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SAJ_AddTxtProporcio2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                UCInfoGral.CMBInf5.Items.Add("%")
                UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(7)
                UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items(CInt(vSigneOffs \ 4) And &H1)
            Else
                ' No address pair matched, so the buffer's magnitude cannot be shown; a message is
                ' raised after the common setup.
                hiHaCanviPannel = True
            End If
        Else
            ' Newer firmware: vMagVar indexes CMBInf4 directly and vUnitVar indexes the unit list
            ' built below.
            UCInfoGral.CMBInf4.Text = UCInfoGral.CMBInf4.Items(vMagVar)
            ' Always true here because the list was cleared above; the case number is the
            ' magnitude index and each case lists its units in the order vUnitVar counts them.
            If UCInfoGral.CMBInf5.Items.Count = 0 Then
                Select Case vMagVar
                    Case 0
                        UCInfoGral.CMBInf5.Items.Add(txt(51))
                        UCInfoGral.CMBInf5.Items.Add(txt(52))
                        UCInfoGral.CMBInf5.Items.Add(txt(53))
                    Case 1
                        UCInfoGral.CMBInf5.Items.Add(txt(54))
                        UCInfoGral.CMBInf5.Items.Add(txt(55))
                    Case 2
                        UCInfoGral.CMBInf5.Items.Add(txt(40))
                        UCInfoGral.CMBInf5.Items.Add(txt(41))
                        UCInfoGral.CMBInf5.Items.Add(txt(42))
                    Case 3
                        UCInfoGral.CMBInf5.Items.Add(txt(43))
                        UCInfoGral.CMBInf5.Items.Add(txt(44))
                    Case 4
                        UCInfoGral.CMBInf5.Items.Add(txt(45))
                        UCInfoGral.CMBInf5.Items.Add(txt(46))
                    Case 5
                        UCInfoGral.CMBInf5.Items.Add(txt(57))
                        UCInfoGral.CMBInf5.Items.Add(txt(59))
                    Case 6
                        UCInfoGral.CMBInf5.Items.Add(txt(49))
                        UCInfoGral.CMBInf5.Items.Add(txt(50))
                    Case 7
                        UCInfoGral.CMBInf5.Items.Add("%")
                    Case 8
                        UCInfoGral.CMBInf5.Items.Add(txt(62))
                        UCInfoGral.CMBInf5.Items.Add(txt(63))
                        UCInfoGral.CMBInf5.Items.Add(txt(64))
                        UCInfoGral.CMBInf5.Items.Add(txt(65))
                        UCInfoGral.CMBInf5.Items.Add(txt(66))

                    Case 9
                        UCInfoGral.CMBInf5.Items.Add("m/s")
                        UCInfoGral.CMBInf5.Items.Add("km/h")
                End Select
            End If
            UCInfoGral.CMBInf5.Text = UCInfoGral.CMBInf5.Items(vUnitVar)

        End If

        ' The 4-20 mA labels reuse the magnitude name just selected.
        If es420(NodeActiu) = True Then
            UC420.Lbl4mA.Text = UCInfoGral.CMBInf4.Text & " 4mA"
            UC420.Lbl20mA.Text = UCInfoGral.CMBInf4.Text & " 20mA"
        End If

        Dim auxs As String

        ' For nodes in states 1, 2 or 3 the unmatched magnitude also moves the node to state 6,
        ' which disables sending and editing in controlMenusDev.
        If hiHaCanviPannel = True Then
            auxs = Idiomes.msg(136)
            If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                auxs = auxs & vbCrLf & Idiomes.msg(137)
                fPresent(NodeActiu) = 6
            End If
            auxs = auxs & vbCrLf & Idiomes.msg(138) & ":"
            auxs = auxs & vbCrLf & vbCrLf & Idiomes.msg(141) & "1.6.1"
            auxs = auxs & vbCrLf & Idiomes.msg(142) & Model(NodeActiu) & ": " & Versio(NodeActiu)
            MsgBox(auxs)
        End If


        ' Recomputes vr40–vr42 from the minimum now in TBInf3, on the limit boxes' scale.
        Calcul_ctes420(CInt(CDbl(UCInfoGral.TBInf3.Text) * factorSegonsNDecCI(nDecCI)))

        UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        ' Bit 2 of vIdBlPant gives the lock index, bits 3-6 the screen index, and bits 2-3 of
        ' vAcReLlaç the refresh index. For vIdBlPant 29: 29 Mod 4 = 1 (language), 29 And 4 = 4
        ' gives lock 1, 29 And 120 = 24 gives screen 3.
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items((vIdBlPant And &H4) \ 4)
        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items(Int((vIdBlPant And &H78) / 8))
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items(Int((vAcReLlaç And &HC) \ 4))

        ' The 4 mA and 20 mA bytes are handed over as hex strings, in the same _2-then-_1 order as
        ' every other pair.
        If es420(NodeActiu) = True Then
            vI4mA = AgrupaHexValues(vI4mA_2, vI4mA_1)
            UC420.v4mA = vI4mA

            vI20mA = AgrupaHexValues(vI20mA_2, vI20mA_1)
            UC420.v20mA = vI20mA
        End If

        If NumReles(NodeActiu) > 0 Then
            ' After Dec2Bin, the shared flags bit1 to bit128 hold the bits of the byte given to
            ' it. Example: 82 (64+16+2) gives delayed detection and reset (bits 0 and 3 clear),
            ' CMBGDet item 1, CMBGRep item 1, CMBAlR item 1 and CMBStR item 0.
            Dec2Bin(vConfigR1_1)
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8
            ' Bits 1-2 select the detection group; with both set none of the three lines matches
            ' and the box keeps its previous text.
            If bit2 = 0 And bit4 = 0 Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(0)
            If bit2 = True And bit4 = 0 Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(1)
            If bit2 = 0 And bit4 = True Then UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(2)
            ' Bits 4-5 select the reset group in the same way.
            If bit16 = 0 And bit32 = 0 Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(0)
            If bit16 = True And bit32 = 0 Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(1)
            If bit16 = 0 And bit32 = True Then UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(2)
            If bit64 = 0 Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(0)
            Else : UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(1)
            End If

            If bit128 = 0 Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(0)
            Else : UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(1)
            End If

            ' The second configuration byte overwrites the same flags; from here on they describe
            ' it.
            Dec2Bin(vConfigR1_2)

            vIMaxDetR1 = AgrupaHexValues(vIMaxDetR1_2, vIMaxDetR1_1)
            UCMTRL1.UCParam1.vMaxDet = vIMaxDetR1


            vIMaxRepR1 = AgrupaHexValues(vIMaxRepR1_2, vIMaxRepR1_1)
            UCMTRL1.UCParam1.vMaxRep = vIMaxRepR1

            ' A clear bit 1 means the maximum limit is in use, so its check box and both text
            ' boxes are enabled.
            If Not bit2 Then
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If
            vIMinDetR1 = AgrupaHexValues(vIMinDetR1_2, vIMinDetR1_1)
            UCMTRL1.UCParam1.vMinDet = vIMinDetR1

            vIMinRepR1 = AgrupaHexValues(vIMinRepR1_2, vIMinRepR1_1)
            UCMTRL1.UCParam1.vMinRep = vIMinRepR1
            ' A clear bit 2 does the same for the minimum limit.
            If Not bit4 Then
                UCMTRL1.UCParam1.CBMin.Checked = True
                UCMTRL1.UCParam1.TBMinDet.Enabled = True
                UCMTRL1.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMin.Checked = False
                UCMTRL1.UCParam1.TBMinDet.Enabled = False
                UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If

            ' Must follow the check box updates, because algunParamActiu reads those boxes.
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, _
            algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
        End If

        ' Relay 2 is decoded exactly like relay 1.
        If NumReles(NodeActiu) > 1 Then
            Dec2Bin(vConfigR2_1)
            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8
            If bit2 = 0 And bit4 = 0 Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(0)
            If bit2 = True And bit4 = 0 Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(1)
            If bit2 = 0 And bit4 = True Then UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(2)
            If bit16 = 0 And bit32 = 0 Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(0)
            If bit16 = True And bit32 = 0 Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(1)
            If bit16 = 0 And bit32 = True Then UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(2)
            If bit64 = 0 Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(0)
            Else : UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(1)
            End If

            If bit128 = 0 Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(0)
            Else : UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR2_2)

            vIMaxDetR2 = AgrupaHexValues(vIMaxDetR2_2, vIMaxDetR2_1)
            'aquestes també en hexa
            UCMTRL2.UCParam1.vMaxDet = vIMaxDetR2


            vIMaxRepR2 = AgrupaHexValues(vIMaxRepR2_2, vIMaxRepR2_1)
            UCMTRL2.UCParam1.vMaxRep = vIMaxRepR2

            If Not bit2 Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            vIMinDetR2 = AgrupaHexValues(vIMinDetR2_2, vIMinDetR2_1)
            UCMTRL2.UCParam1.vMinDet = vIMinDetR2
            vIMinRepR2 = AgrupaHexValues(vIMinRepR2_2, vIMinRepR2_1)
            UCMTRL2.UCParam1.vMinRep = vIMinRepR2

            If Not bit4 Then
                UCMTRL2.UCParam1.CBMin.Checked = True
                UCMTRL2.UCParam1.TBMinDet.Enabled = True
                UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMin.Checked = False
                UCMTRL2.UCParam1.TBMinDet.Enabled = False
                UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If
            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, _
            algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
        End If

        'valors per rele 3
        If NumReles(NodeActiu) > 2 Then
            ' Relay 3 is decoded exactly like relay 1.
            Dec2Bin(vConfigR3_1)
            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8
            If bit2 = 0 And bit4 = 0 Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(0)
            If bit2 = True And bit4 = 0 Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(1)
            If bit2 = 0 And bit4 = True Then UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(2)
            If bit16 = 0 And bit32 = 0 Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(0)
            If bit16 = True And bit32 = 0 Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(1)
            If bit16 = 0 And bit32 = True Then UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(2)
            If bit64 = 0 Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(0)
            Else : UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(1)
            End If

            If bit128 = 0 Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(0)
            Else : UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR3_2)

            vIMaxDetR3 = AgrupaHexValues(vIMaxDetR3_2, vIMaxDetR3_1)
            'aquestes també en hexa
            UCMTRL3.UCParam1.vMaxDet = vIMaxDetR3


            vIMaxRepR3 = AgrupaHexValues(vIMaxRepR3_2, vIMaxRepR3_1)
            UCMTRL3.UCParam1.vMaxRep = vIMaxRepR3

            If Not bit2 Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If
            vIMinDetR3 = AgrupaHexValues(vIMinDetR3_2, vIMinDetR3_1)
            UCMTRL3.UCParam1.vMinDet = vIMinDetR3

            vIMinRepR3 = AgrupaHexValues(vIMinRepR3_2, vIMinRepR3_1)
            UCMTRL3.UCParam1.vMinRep = vIMinRepR3

            If Not bit4 Then
                UCMTRL3.UCParam1.CBMin.Checked = True
                UCMTRL3.UCParam1.TBMinDet.Enabled = True
                UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMin.Checked = False
                UCMTRL3.UCParam1.TBMinDet.Enabled = False
                UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, _
            algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
        End If

    End Sub

    ''' <summary>
    ''' Packs the controls into Valors from index 1, in the order AplicaValors reads them. Each
    ''' emplenaValorsTB call is followed by reading Valors(idxV - 2) and Valors(idxV - 1), so it is
    ''' expected to append two bytes and advance idxV by two.
    ''' </summary>
    Public Sub emplenaValors()

        ' The array is resized to the RAM length for this model and version, discarding its
        ' previous contents.
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))

        idxV = 1

        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        ' Historic maximum first, scaled with relay 1's parameter control.
        vin_HMI1 = Valors(idxV - 2)
        vin_HMI2 = Valors(idxV - 1)

        emplenaValorsTB(UCInfoGral.TBInf1.Text, 1, 1, 0)
        vFE2 = Valors(idxV - 2)
        vFE1 = Valors(idxV - 1)
        ' Substring(1) drops the leading sign; the sign goes to bit 0 of the sign byte further
        ' down.
        emplenaValorsTB(UCInfoGral.TBInf2.Text.Substring(1), UCMTRL1.UCParam1)
        vOFS2 = Valors(idxV - 2)
        vOFS1 = Valors(idxV - 1)


        emplenaValorsTB(UCInfoGral.TBInf3.Text, 1, 1, 0)
        vMIN2 = Valors(idxV - 2)
        vMIN1 = Valors(idxV - 1)

        If es420(NodeActiu) = True Then
            emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
            vin_4ma2 = Valors(idxV - 2)
            vin_4ma1 = Valors(idxV - 1)

            emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
            vin_20ma2 = Valors(idxV - 2)
            vin_20ma1 = Valors(idxV - 1)

            ' Written back unchanged from the value AplicaValors last read.
            Valors(idxV) = vFlagLlC
            idxV = idxV + 1
        End If

        ' The node box text must be numeric; CInt throws otherwise.
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text)
        idxV = idxV + 1

        ' Same packing AplicaValors unpacks: language in bits 0-1, lock in bit 2, screen from bit
        ' 3. Language 1, lock 1 and screen 3 give 1 Or 4 Or 24 = 29.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)
        idxV = idxV + 1

        ' Only the refresh index (bits 2-3) is written; the other bits of this byte are sent as
        ' zero.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)
        idxV = idxV + 1

        ' Older firmware: the magnitude byte gets the unit index at that magnitude's bit position,
        ' and frequency or proportion put it into the following sign byte instead.
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then

            Valors(idxV) = 0
            Valors(idxV + 1) = 0

            ' Example: temperature (index 2) with unit 2 gives 2 << 3 = 16, which AplicaValors
            ' reads back as (16 \ 8) And 3 = 2.
            Select Case UCInfoGral.CMBInf4.SelectedIndex
                Case 0
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 0
                Case 1
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 2
                Case 2
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 3
                Case 3
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 5
                Case 4
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 6
                Case 5
                    Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex << 7
                Case 6
                    Valors(idxV + 1) = UCInfoGral.CMBInf5.SelectedIndex << 1
                Case 7
                    Valors(idxV + 1) = UCInfoGral.CMBInf5.SelectedIndex << 2
            End Select
            ' idxV now points at the sign byte, which may already hold a frequency or proportion
            ' unit bit.
            idxV = idxV + 1
        Else
            ' Newer firmware stores the magnitude and unit indexes as two plain bytes, followed by
            ' a zeroed sign byte.
            Valors(idxV) = CInt(UCInfoGral.CMBInf4.SelectedIndex)
            idxV = idxV + 1
            Valors(idxV) = CInt(UCInfoGral.CMBInf5.SelectedIndex)
            idxV = idxV + 1
            'On es posa el check d'activar móduls (mata el checksum)
            Valors(idxV) = 0
        End If


        ' The sign bit is ORed in so unit bits already placed in this byte are kept.
        If UCInfoGral.TBInf2.Text.Substring(0, 1) = "-" Then
            Valors(idxV) = Valors(idxV) Or &H1
        End If
        idxV = idxV + 1

        If NumReles(NodeActiu) > 0 Then
            ' Writes the relay's time values in the place where AplicaValors reads the detection
            ' and reset times.
            emplenaValorsTB_TMR(UCTRL1, True)
            ' First configuration byte: detection mode in bit 0, detection group in bits 1-2,
            ' reset mode in bit 3, reset group in bits 4-5, alarm in bit 6, state in bit 7. The
            ' same layout is repeated for relays 2 and 3.
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex << 1)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex << 3)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex << 4)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex << 6)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex << 7)

            idxV = idxV + 1
            Valors(idxV) = 0
            ' Second configuration byte: bit 0 when neither limit is active (False compares equal
            ' to 0), bit 1 when the maximum is off, bit 2 when the minimum is off.
            If algunParamActiu(1) = 0 Then Valors(idxV) = Valors(idxV) Or (1 << 0)
            If UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 1)
            If UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 2)
            idxV = idxV + 1

            'valors guardats en decimal (multiplicats per 2^14 /Cte_ing = real
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, cteIng, 16384, nDecCI)

            emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, cteIng, 16384, nDecCI)

        End If

        ' Relay 2 block, same layout as relay 1.
        If NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(UCTRL2, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex << 1)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex << 3)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex << 4)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex << 6)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex << 7)
            idxV = idxV + 1
            Valors(idxV) = 0
            If algunParamActiu(2) = 0 Then Valors(idxV) = Valors(idxV) Or (1 << 0)
            If UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 1)
            If UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 2)
            idxV = idxV + 1

            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, cteIng, 16384, nDecCI)

            emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, cteIng, 16384, nDecCI)
        End If

        ' Relay 3 block, same layout as relay 1.
        If NumReles(NodeActiu) > 2 Then
            emplenaValorsTB_TMR(UCTRL3, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex << 1)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex << 3)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex << 4)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex << 6)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex << 7)
            idxV = idxV + 1

            Valors(idxV) = 0
            If algunParamActiu(3) = 0 Then Valors(idxV) = Valors(idxV) Or (1 << 0)
            If UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 1)
            If UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or (1 << 2)
            idxV = idxV + 1

            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, cteIng, 16384, nDecCI)

            emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, cteIng, 16384, nDecCI)
            emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, cteIng, 16384, nDecCI)
        End If

        ' AQUI anirien unitats i noms
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then

            ' Older firmware ends with the unit-text address pair for the chosen unit, then the
            ' magnitude-text address pair AplicaValors matches on the next read.
            Select Case UCInfoGral.CMBInf4.SelectedIndex
                Case 0
                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitCapL(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitCapL2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1

                        Case 1
                            Valors(idxV) = SAJ_AddUnitCapDL(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitCapDL2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 2
                            Valors(idxV) = SAJ_AddUnitCapHL(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitCapHL2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select
                    ' The magnitude-text pair is written whatever unit was chosen, so AplicaValors
                    ' can always recognise the magnitude.
                    Valors(idxV) = SAJ_AddTxtCapacitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtCapacitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 1
                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitVolM3(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitVolM32(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 1
                            Valors(idxV) = SAJ_AddUnitVolDM3(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitVolDM32(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select
                    Valors(idxV) = SAJ_AddTxtVOLUM1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtVOLUM2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 2
                    ' en aquest cas en lloc de controlar el texts, controlem el tipus d'unitat
                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitTmpGC(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitTmpGC2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1

                        Case 1
                            Valors(idxV) = SAJ_AddUnitTmpGK(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitTmpGK2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 2
                            Valors(idxV) = SAJ_AddUnitTmpGF(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitTmpGF2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select

                    Valors(idxV) = SAJ_AddTxtTemperatura1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtTemperatura2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                Case 3
                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitRstOhm(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitRstOhm2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 1
                            Valors(idxV) = SAJ_AddUnitRstKOhm(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitRstKOhm2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select

                    Valors(idxV) = SAJ_AddTxtResistencia1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtResistencia2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 4

                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitTenVolts(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitTenVolts2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 1
                            Valors(idxV) = SAJ_AddUnitTenmVolts(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitTenmVolts2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select

                    Valors(idxV) = SAJ_AddTxtTensio1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtTensio2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 5
                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitIntAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitIntAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 1
                            Valors(idxV) = SAJ_AddUnitIntmAMP1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                            Valors(idxV) = SAJ_AddUnitIntmAMP2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                    End Select

                    Valors(idxV) = SAJ_AddTxtIntensitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtIntensitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 6

                    Select Case UCInfoGral.CMBInf5.SelectedIndex
                        Case 0
                            Valors(idxV) = SAJ_AddUnitFrqHz(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1

                            Valors(idxV) = SAJ_AddUnitFrqHz2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1
                        Case 1
                            Valors(idxV) = SAJ_AddUnitFrqKHz(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1

                            Valors(idxV) = SAJ_AddUnitFrqKHz2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                            idxV = idxV + 1

                    End Select

                    Valors(idxV) = SAJ_AddTxtFrequencia1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                    Valors(idxV) = SAJ_AddTxtFrequencia2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                Case 7
                    ' Proportion has a single unit, so no inner selection is needed.
                    Valors(idxV) = SAJ_AddUnitProp(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddUnitProp2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1

                    Valors(idxV) = SAJ_AddTxtProporcio1(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
                    Valors(idxV) = SAJ_AddTxtProporcio2(tDevice(NodeActiu), nModVerTROM(NodeActiu))
                    idxV = idxV + 1
            End Select
        End If



    End Sub

    ''' <summary>
    ''' Sets the local menus from the node state: state 6 blocks saving, reloading from file,
    ''' editing and sending; state 4 blocks reading, sending and the log inspector.
    ''' </summary>
    Public Sub controlMenusDev()
        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True

        ' The edit menu enabled at the top is disabled again here for state 6.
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

        ' Sending needs a state other than 4 and 6; reading from the device and the inspector only
        ' need a state other than 4.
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
    ''' Used while a transfer runs; controlMenusDev turns the menus back on afterwards.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False

    End Sub

    ''' <summary>
    ''' Reads the configuration from the device. With advice True, unsaved settings are offered for
    ''' saving first; Cancel, or a save that leaves them unsaved, stops the read.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim result As MsgBoxResult
        If advice = True Then
            If Not fSalvat(NodeActiu) Then
                result = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
                If result = MsgBoxResult.Cancel Then Exit Sub
                If result = MsgBoxResult.Yes Then
                    saveSpecificFile(Me.FileName)
                    If Not fSalvat(NodeActiu) Then Exit Sub
                End If
            End If
        End If

        ' The wait cursor and disabled inputs stay until the end of the method, whatever the
        ' outcome.
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        ' Same retry scheme as log: only a 0 result leaves the loop early, and intents reaching 4
        ' means failure.
        intents = 0
        While intents < 4
            Select Case RecuperaDades(False)
                Case 0 'OK
                    Exit While
                Case 1 'TIMEOUT
                Case 2 'RX incompleta
                Case 3 'FRAME incorrect
                Case 4 'CRC incorrecta
                Case 5 'timeout reintents comunicació
                Case 6 'Error d'entrada
            End Select
        End While

        If intents < 4 Then
            ' A good read opens the data as a form in state 3, with the model and version the read
            ' placed in modelTmp and versioTmp.
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            ' State 6 with fSalvat True: there is nothing worth saving, so closing will not ask.
            fSalvat(NodeActiu) = True
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(msg(102))

        End If

        ' Runs on both paths, so the cursor, inputs, toolbar and menus are always restored.
        Cursor = System.Windows.Forms.Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()

    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, packs the controls and sends Valors. Invalid data shows
    ''' the error list and stops before the question.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim result As MsgBoxResult
        If Not VerificaNewDades() Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        result = MsgBox(msg(121), MsgBoxStyle.YesNo)
        If result <> MsgBoxResult.Yes Then Exit Sub

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        ' Valors must be rebuilt from the controls right before sending; EnviaDades gets the same
        ' length emplenaValors sized the array to.
        emplenaValors()

        intents = 0
        While intents < 4
            ' Code 1 is treated like any other nonzero code and retried; only 0 ends the loop
            ' early.
            Select Case EnviaDades(TSAJ_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
                Case 0 'OK
                    Exit While
                Case 1 'up to date
                Case 2 'TIMEOUT
                Case 3 'RX incompleta
                Case 4 'FRAME incorrect
                Case 5 'CRC incorrecta
                Case 6 'timeout reintents comunicació
                Case 7 'Error d'entrada
                Case 8
            End Select
        End While

        If intents < 4 Then
            ' On success the controls are refreshed from Valors without touching the version box.
            AplicaValors(False)
        Else
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(msg(102))
        End If

        Cursor = System.Windows.Forms.Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        controlMenusDev()

    End Sub


    ''' <summary>
    ''' Validates, packs and writes the settings to a file. str is the current name; MnuGuardarCom
    ''' passes Nothing.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim sNomFitxer As String
        If Not VerificaNewDades() Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        emplenaValors()
        sNomFitxer = Savefile(str)
        ' In VB a String equals Nothing also when it is empty, so either result leaves fSalvat
        ' unchanged, which SAJ_Closing and RecuperaDadesFromDevice check to abort.
        If sNomFitxer = Nothing Then Exit Sub
        fSalvat(NodeActiu) = True

        Me.FileName = sNomFitxer
        ' The new name also updates the title and the tree node of this form.
        modTreeViewNode(Me.FileName, NodeActiu)

    End Sub
    ''' <summary>
    ''' Each relay has a single parameter control holding both a maximum and a minimum; these flags
    ''' are set before the shared tab loader builds the tab.
    ''' </summary>
    Public Sub carregaTabMTreball()

        UCMTRL1.UCParam1.paramMxMn = True
        UCMTRL1.nParams = 1

        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.nParams = 1

        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.nParams = 1

        'carregues de les pestanyes
        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)
    End Sub

    ''' <summary>
    ''' Loads the user controls, applies the language, fills the language list and disables every
    ''' tab except the log. The log tab is enabled only for nodes in states 1, 2 or 3.
    ''' </summary>
    Public Sub LoadInstancia()
        UCInfoGral.carregaUserControl()

        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)
        carregaTabMTreball()
        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()

        canviIdiomaFormulari("SAJ", Idioma, NodeActiu)
        TextesCaixes()

        ' Index order matters: AplicaValors selects by the low two bits of vIdBlPant and
        ' emplenaValors stores SelectedIndex, so the fourth entry is index 3.
        Me.UCInterf.CMBIdioma.Items.Clear()
        Me.UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        Me.UCInterf.CMBIdioma.Items.Add("ENGLISH")
        Me.UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        Me.UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        ' Communication is disabled when offline or when the form was loaded from a file.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            Me.MnuComm.Enabled = False
        End If

        ' A Q or U in the fourth character of the model makes ctrlOpAparellCec adjust this form.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or _
            Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then ctrlOpAparellCec(Me)

        Dim j As Integer
        For j = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(j).Name <> "TPLog" Then
                Me.TabControl.TabPages(j).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or _
                    fPresent(NodeActiu) = 2 Or _
                    fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(j).Enabled = True
                Else
                    Me.TabControl.TabPages(j).Enabled = False
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Starts editing: the apply and cancel items are enabled, the settings are marked unsaved and
    ''' the controls are packed into Valors. That snapshot is what AplicaValors restores if the edit
    ''' is cancelled.
    ''' </summary>
    Public Sub entraEnEdicio()

        Me.MnuModData.Enabled = False
        Me.MnuAplicaCanvis.Enabled = True
        Me.MnuCancelaCanvis.Enabled = True
        fSalvat(NodeActiu) = False

        ' Must run before the user changes anything, or a cancel would restore the edited values.
        emplenaValors()

        Dim j As Integer
        For j = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(j).Name <> "TPLog" Then
                Me.TabControl.TabPages(j).Enabled = True
            Else
                Me.TabControl.TabPages(j).Enabled = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Ends editing. Cancel reloads the controls from the Valors snapshot and reruns the checks,
    ''' ignoring their results; accept returns False on invalid data and leaves the form in edit
    ''' mode.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        ' The general checks run with arguments 1 to 4 here, while VerificaNewDades uses 0.
        If aceptat = False Then
            AplicaValors(False)
            UCInfoGral.controlValParametre(1)
            UCInfoGral.controlValParametre(2)
            UCInfoGral.controlValParametre(3)
            UCInfoGral.controlValParametre(4)
            If es420(NodeActiu) = True Then UC420.controlValParametre(UCMTRL1.UCParam1, 0)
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
            ' Returning early keeps the apply and cancel menus enabled and the tabs editable.
            If Not VerificaNewDades() Then Return False
        End If

        Me.MnuModData.Enabled = True
        Me.MnuAplicaCanvis.Enabled = False
        Me.MnuCancelaCanvis.Enabled = False
        Dim j As Integer
        For j = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(j).Name <> "TPLog" Then
                Me.TabControl.TabPages(j).Enabled = False
            Else
                ' Unlike LoadInstancia, the log tab is never disabled here; outside states 1-3 it
                ' keeps the disabled state entraEnEdicio gave it.
                If fPresent(NodeActiu) = 1 Or _
                    fPresent(NodeActiu) = 2 Or _
                    fPresent(NodeActiu) = 3 Then Me.TabControl.TabPages(j).Enabled = True
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds the integer constants of a linear map from [vr42, 12800] onto [2560, 12800], where
    ''' vr42 is the minimum on the 16384/cteIng scale. Example with vr42 = 0: vr41 = 12800*2560/640
    ''' = 51200 and vr40 = 12800/640 = 20. With vr42 = 3200: vr41 = 12800, vr40 = 15.
    ''' </summary>
    Public Sub Calcul_ctes420(ByVal vMnm As Integer)
        vr42 = vMnm * 16384 / cteIng
        'entre Mnm i 12800

        If vr42 < 2560 Then
            ' The branch keeps vr41 positive; conv2I and conv2M choose + or - by the same test.
            vr41 = 12800 * (2560 - vr42) / 640
        Else
            vr41 = 12800 * (vr42 - 2560) / 640
        End If

        ' The / result is a Double; assigning it to the Integer rounds it, so the map is exact
        ' only when 12800 - vr42 is a multiple of 640.
        vr40 = (12800 - vr42) / 640

    End Sub

    ''' <summary>
    ''' Maps a limit onto the 4-20 mA scale with the current constants. With vr42 = 0 and cteIng
    ''' 16384: dada 0 gives (0 + 51200) / 20 = 2560, dada 12800 gives 12800. With vr42 = 3200:
    ''' (51200 - 12800) / 15 = 2560 for dada 3200.
    ''' </summary>
    Public Function conv2I(ByVal dada As Integer) As Integer
        Dim vaux As Double
        vaux = dada * 16384 / cteIng

        ' Both branches send vr42 to 2560 and 12800 to 12800.
        If vr42 < 2560 Then
            conv2I = (vaux * 16 + vr41) / vr40
        Else
            conv2I = (vaux * 16 - vr41) / vr40
        End If
    End Function

    ''' <summary>
    ''' Inverse of conv2I: with vr42 = 0, dada 2560 gives (51200 - 51200) / 16 = 0. The raw result
    ''' is split into two bytes and shown in the same form log uses for the measured value.
    ''' </summary>
    Public Function conv2M(ByVal dada As Integer) As String
        Dim h1, h2 As Byte
        Dim vaux16 As Object
        Dim hexa As String

        If vr42 < 2560 Then
            vaux16 = ((dada * vr40) - vr41) / 16
        Else
            vaux16 = ((dada * vr40) + vr41) / 16
        End If

        ' The bytes are regrouped as h2 then h1, the same order AplicaValors uses for stored
        ' pairs.
        NumTo2Bytes(vaux16, h1, h2)
        hexa = AgrupaHexValues(h2, h1)

        conv2M = AdaptaValorsVisualitzacio(hexa, cteIng, 16384.0, nDecCI)
    End Function

    ''' <summary>
    ''' Keeps the twelve relay limits at the same 4-20 mA positions when the minimum changes: all
    ''' are mapped with the old constants, the constants are rebuilt from the new minimum, and the
    ''' limits are mapped back. It reads all three relays' boxes whatever the relay count.
    ''' </summary>
    Public Sub canviVMinim()
        'per a canviar el valor del mínim s'han de fer asquestes pasades:
        ' passar intensitats a cont int (a partir de les parcials)
        ' rellegir el mínim fins que no canviï
        ' passar les intensitats a parcials
        Dim h1, h2 As Integer
        Dim VMaxDI1, VMaxDI2, VMaxDI3 As Integer
        Dim VMaxRI1, VMaxRI2, VMaxRI3 As Integer
        Dim VMinDI1, VMinDI2, VMinDI3 As Integer
        Dim VMinRI1, VMinRI2, VMinRI3 As Integer

        ' Must run before Calcul_ctes420 below, since conv2I uses the constants of the old
        ' minimum.
        VMaxDI1 = conv2I(CInt(CDbl(UCMTRL1.UCParam1.TBMaxDet.Text) * factorSegonsNDecCI(nDecCI)))
        VMaxDI2 = conv2I(CInt(CDbl(UCMTRL2.UCParam1.TBMaxDet.Text) * factorSegonsNDecCI(nDecCI)))
        VMaxDI3 = conv2I(CInt(CDbl(UCMTRL3.UCParam1.TBMaxDet.Text) * factorSegonsNDecCI(nDecCI)))

        VMaxRI1 = conv2I(CInt(CDbl(UCMTRL1.UCParam1.TBMaxRep.Text) * factorSegonsNDecCI(nDecCI)))
        VMaxRI2 = conv2I(CInt(CDbl(UCMTRL2.UCParam1.TBMaxRep.Text) * factorSegonsNDecCI(nDecCI)))
        VMaxRI3 = conv2I(CInt(CDbl(UCMTRL3.UCParam1.TBMaxRep.Text) * factorSegonsNDecCI(nDecCI)))

        VMinDI1 = conv2I(CInt(CDbl(UCMTRL1.UCParam1.TBMinDet.Text) * factorSegonsNDecCI(nDecCI)))
        VMinDI2 = conv2I(CInt(CDbl(UCMTRL2.UCParam1.TBMinDet.Text) * factorSegonsNDecCI(nDecCI)))
        VMinDI3 = conv2I(CInt(CDbl(UCMTRL3.UCParam1.TBMinDet.Text) * factorSegonsNDecCI(nDecCI)))

        VMinRI1 = conv2I(CInt(CDbl(UCMTRL1.UCParam1.TBMinRep.Text) * factorSegonsNDecCI(nDecCI)))
        VMinRI2 = conv2I(CInt(CDbl(UCMTRL2.UCParam1.TBMinRep.Text) * factorSegonsNDecCI(nDecCI)))
        VMinRI3 = conv2I(CInt(CDbl(UCMTRL3.UCParam1.TBMinRep.Text) * factorSegonsNDecCI(nDecCI)))

        ' DesferValorsVisualitzacio, NumTo2Bytes and AgrupaHexValues turn the typed minimum into
        ' the two-byte form and back, so TBInf3 is rewritten the way AplicaValors shows it.
        vMinim = DesferValorsVisualitzacio(UCInfoGral.TBInf3.Text, 1, 1, 0)
        NumTo2Bytes(vMinim, h1, h2)
        vMinim = AgrupaHexValues(h2, h1)
        UCInfoGral.TBInf3.Text = AdaptaValorsVisualitzacio(vMinim, 1, 1, 0)

        ' New constants from the new minimum; everything after this uses them.
        Calcul_ctes420(CInt(vMinim) * factorSegonsNDecCI(nDecCI))

        ' conv2M returns display text, so each box is refilled with the limit on the new scale.
        UCMTRL1.UCParam1.TBMaxDet.Text = conv2M(VMaxDI1)
        UCMTRL2.UCParam1.TBMaxDet.Text = conv2M(VMaxDI2)
        UCMTRL3.UCParam1.TBMaxDet.Text = conv2M(VMaxDI3)

        UCMTRL1.UCParam1.TBMaxRep.Text = conv2M(VMaxRI1)
        UCMTRL2.UCParam1.TBMaxRep.Text = conv2M(VMaxRI2)
        UCMTRL3.UCParam1.TBMaxRep.Text = conv2M(VMaxRI3)

        UCMTRL1.UCParam1.TBMinDet.Text = conv2M(VMinDI1)
        UCMTRL2.UCParam1.TBMinDet.Text = conv2M(VMinDI2)
        UCMTRL3.UCParam1.TBMinDet.Text = conv2M(VMinDI3)

        UCMTRL1.UCParam1.TBMinRep.Text = conv2M(VMinRI1)
        UCMTRL2.UCParam1.TBMinRep.Text = conv2M(VMinRI2)
        UCMTRL3.UCParam1.TBMinRep.Text = conv2M(VMinRI3)

    End Sub


    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        sendDadesToDevice()
    End Sub

    ''' <summary>
    ''' Loads a configuration file of type "SAJ" for the model shown on the form.
    ''' </summary>
    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        recuperarFitxer("SAJ", LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        saveSpecificFile(Me.FileName)
    End Sub

    ''' <summary>
    ''' Passing Nothing makes Savefile ask for a new name.
    ''' </summary>
    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Clearing the selection first makes selecting TPLog a change even when it is already the
        ' current tab, so SelectedIndexChanged runs; the handler ignores the intermediate -1.
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = TPLog
    End Sub


    ''' <summary>
    ''' Enters and leaves edit mode through the general routines, not entraEnEdicio or surtDeEdicio
    ''' directly.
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


    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' -1 occurs while the selection is being reset, for example by MnuInspector_Click.
        If TabControl.SelectedIndex = -1 Then Exit Sub
        tabControlChanges(TabControl)
        ' Opening the timer tab recomputes each present relay's timing boxes from the current
        ' limit check boxes and the delay flags last set by AplicaValors.
        If TabControl.SelectedTab.Name = "TPTimer" Then
            If NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(UCTRL1.CMBMDet, _
                UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
            End If
            If NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(UCTRL2.CMBMDet, _
                UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
            End If
            If NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(UCTRL3.CMBMDet, _
                UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
            End If

        End If
    End Sub
End Class
