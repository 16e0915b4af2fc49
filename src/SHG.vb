''' <summary>
''' Edits the configuration of one device node with up to three relay channels, moving it between a
''' flat byte image in the shared Valors array and the form's user controls. AplicaValors reads the
''' image into fields and controls, and emplenaValors packs the controls back in the same order, so
''' the two must change together. Files and device transfers both go through that image. Module
''' state such as NodeActiu, fPresent, fSalvat, idxV and the bit flags set by Dec2Bin is shared with
''' other code, and NumReles and es420 decide which blocks exist. Edit mode, saving, closing, device
''' reads and writes, and log polling are driven from the form's menus.
''' </summary>
Public Class SHG
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Two-byte quantities are held three ways: the _2 and _1 bytes, in the order they appear in
    ''' Valors with the _2 byte first, and the string AgrupaHexValues builds from them, which is
    ''' what the controls receive.
    ''' </summary>
    Public vV4mA As String
    Private vV4mA_1 As Byte, vV4mA_2 As Byte
    Public vV20mA As String
    Private vV20mA_1 As Byte, vV20mA_2 As Byte

    ''' <summary>
    ''' Raw bytes from the image. AplicaValors shows vAnem Mod 2 in CMBInf4 and vUnits Mod 3 in
    ''' CMBInf5, and calculaCteIng turns those two selections into scaling.
    ''' </summary>
    Private vAnem As Byte
    Private vUnits As Byte

    Private unitsMax As String
    Private cteIng2aUnit As Integer
    Private nDec2aUnit As Integer
    Private nDecUnits As Integer

    ''' <summary>
    ''' Per-relay timing state. vDetRetardada and vRepRetardada hold the inverted bit 1 and bit 8 of
    ''' the relay's first configuration byte, and they are passed again to the timer helpers
    ''' whenever the timer tab is shown.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte

    ''' <summary>
    ''' Per-relay thresholds, each a two-byte value split as for vV4mA. The three relay blocks are
    ''' identical apart from the relay number.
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

    Public vDetRetardadaR2 As Boolean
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

    Public vDetRetardadaR3 As Boolean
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
#Region " Constants Privades "

    ''' <summary>
    ''' Single-bit masks and their complements. NOT_MASC_MAX_RPM equals Not MASC_MAX_RPM (-3) and
    ''' NOT_MASC_MIN_RPM equals Not MASC_MIN_RPM (-5), so And with a complement clears exactly that
    ''' one bit.
    ''' </summary>
    Public Const MASC_MAX_RPM As Integer = &H2
    Public Const NOT_MASC_MAX_RPM As Integer = &HFFFFFFFD
    Public Const MASC_MIN_RPM As Integer = &H4
    Public Const NOT_MASC_MIN_RPM As Integer = &HFFFFFFFB

    ''' <summary>
    ''' Passed as the first argument of EnviaDades when sending to the device.
    ''' </summary>
    Public Const TSHG_TX As Integer = 500

#End Region

    ''' <summary>
    ''' sFileName holds the path set through FileName. originalName is the designer title captured
    ''' at load and is the fixed prefix of every window title.
    ''' </summary>
    Private sFileName As String
    Private originalName As String

    ''' <summary>
    ''' Setting this property rebuilds the window title from three parts: originalName, a two-digit
    ''' 1-based node number with a colon, and either msg(16) for a blank name or the file name
    ''' without its directory and last four characters. Example: NodeActiu 4 and cfg\plant.shg give
    ''' 05: followed by plant, because plant.shg is 9 long and 9 minus 4 leaves 5 characters.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            Dim strNumNode As String
            Dim strTitol As String
            Dim auxStr As String

            sFileName = Value
            strNumNode = (NodeActiu + 1).ToString
            ' Pads single-digit node numbers, so node index 0 shows as 01: and index 11 shows as
            ' 12:.
            If (NodeActiu + 1) < 10 Then
                strNumNode = "0" + strNumNode
            End If
            strNumNode &= ":"
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & strNumNode & msg(16)
            Else
                ' Backslashes are replaced by the platform separator before searching, so the last
                ' separator is found either way; the replacement does not shift positions. With no
                ' separator, InStrRev returns 0 and Mid starts at the first character.
                auxStr = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Drops the last four characters, so the name is expected to end in a dot and a
                ' three-letter extension.
                strTitol = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(auxStr) - 4)
                Me.Text = originalName & " - " & strNumNode & strTitol
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports whether relay nRele (1 to 3) has its minimum or maximum threshold enabled; any other
    ''' number returns False. emplenaValors stores the negation as bit 1 of the relay's second
    ''' configuration byte, and the timer helpers receive the value.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        algunParamActiu = False

        Select Case nRele
            Case 1
                If Me.UCMTRL1.UCParam1.CBMin.Checked = True Or Me.UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 2
                If Me.UCMTRL2.UCParam1.CBMin.Checked = True Or Me.UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 3
                If Me.UCMTRL3.UCParam1.CBMin.Checked = True Or Me.UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
        End Select

    End Function

    Private Sub SHG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' originalName must be captured before FileName is assigned, because the setter builds the
        ' title from it. The empty name gives the untitled title.
        originalName = Me.Text
        FileName = ""
        adaptaSizeScreenForm(Me, False)

        ' LoadInstancia fills and localizes the controls before the tab icons are attached from
        ' the main form's image list.
        Me.LoadInstancia()
        Me.TabControl.ImageList = fPrincipal.TPagImageList
        Me.TPGral.ImageIndex = 0
        Me.TPMTreball.ImageIndex = 1
        Me.TPTimer.ImageIndex = 2
        Me.TPLog.ImageIndex = 3

    End Sub

    ''' <summary>
    ''' Asks twice: first about an unsaved log, then about unsaved configuration. For the
    ''' configuration, saveAllFiles 1 or 2 answers yes or no for every form without prompting.
    ''' Cancelling either prompt, or a save that leaves fSalvat False, keeps the form open.
    ''' Otherwise remFormulari and eraseTreeViewNode run, and edit mode is left if it was active.
    ''' </summary>
    Private Sub SHG_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strNumNode As String
        Dim resposta As MsgBoxResult

        If Me.UCLog.saved = False Then
            resposta = MsgBox(msg(149) & Chr(13) & Chr(10) & msg(116), vbQuestion + vbYesNoCancel, msg(114))
            If resposta = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf resposta = vbYes Then
                Me.UCLog.gravaLog()
            End If
        End If

        If saveAllFiles = 1 Then
            resposta = vbYes
        ElseIf saveAllFiles = 2 Then
            resposta = vbNo
        Else
            ' When the configuration is already saved, no prompt is shown. resposta may then still
            ' hold the log answer, but the save step below acts only while fSalvat is False.
            If fSalvat(NodeActiu) = False Then
                resposta = MsgBox(msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & msg(116), vbQuestion + vbYesNoCancel)
            End If
            If resposta = vbCancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If fSalvat(NodeActiu) = False Then
            If resposta = vbYes Then
                Me.saveSpecificFile(FileName)
                ' saveSpecificFile leaves fSalvat False when validation fails or no file name
                ' comes back, and closing is then cancelled.
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' The node index is copied into strNumNode before remFormulari runs, and that copy is what
        ' eraseTreeViewNode receives.
        strNumNode = NodeActiu
        remFormulari()
        eraseTreeViewNode(strNumNode)
        If modeEdicio = True Then
            selConfiguracioEdicio(False)
        End If

    End Sub

    ''' <summary>
    ''' Sets the scaling of the three relay parameter controls from two combo selections. CMBInf5
    ''' picks the decimal count: index 0 gives 2, and indices 1 and 2 give 1. CMBInf4 then picks a
    ''' fixed cteIng and vMax pair for that decimal count. Example: CMBInf5 1 with CMBInf4 1 gives
    ''' nDec 1, cteIng 2031 and vMax 2000 on all three relays. vMin is reset to 0 in each listed
    ''' case, and a selection outside the listed cases leaves the previous values.
    ''' </summary>
    Public Sub calculaCteIng()

        Select Case Me.UCInfoGral.CMBInf5.SelectedIndex
            Case 0
                Me.UCMTRL1.UCParam1.nDec = 2
                Me.UCMTRL2.UCParam1.nDec = 2
                Me.UCMTRL3.UCParam1.nDec = 2
                Select Case Me.UCInfoGral.CMBInf4.SelectedIndex
                    Case 0
                        Me.UCMTRL1.UCParam1.cteIng = 8532
                        Me.UCMTRL1.UCParam1.vMax = 4000
                        Me.UCMTRL2.UCParam1.cteIng = 8532
                        Me.UCMTRL2.UCParam1.vMax = 4000
                        Me.UCMTRL3.UCParam1.cteIng = 8532
                        Me.UCMTRL3.UCParam1.vMax = 4000
                    Case 1
                        Me.UCMTRL1.UCParam1.cteIng = 5643
                        Me.UCMTRL1.UCParam1.vMax = 5556
                        Me.UCMTRL2.UCParam1.cteIng = 5643
                        Me.UCMTRL2.UCParam1.vMax = 5556
                        Me.UCMTRL3.UCParam1.cteIng = 5643
                        Me.UCMTRL3.UCParam1.vMax = 5556
                End Select
                Me.UCMTRL1.UCParam1.vMin = 0
                Me.UCMTRL2.UCParam1.vMin = 0
                Me.UCMTRL3.UCParam1.vMin = 0
            Case 1
                Me.UCMTRL1.UCParam1.nDec = 1
                Me.UCMTRL2.UCParam1.nDec = 1
                Me.UCMTRL3.UCParam1.nDec = 1
                Select Case Me.UCInfoGral.CMBInf4.SelectedIndex
                    Case 0
                        Me.UCMTRL1.UCParam1.cteIng = 3072
                        Me.UCMTRL1.UCParam1.vMax = 1440
                        Me.UCMTRL2.UCParam1.cteIng = 3072
                        Me.UCMTRL2.UCParam1.vMax = 1440
                        Me.UCMTRL3.UCParam1.cteIng = 3072
                        Me.UCMTRL3.UCParam1.vMax = 1440
                    Case 1
                        Me.UCMTRL1.UCParam1.cteIng = 2031
                        Me.UCMTRL1.UCParam1.vMax = 2000
                        Me.UCMTRL2.UCParam1.cteIng = 2031
                        Me.UCMTRL2.UCParam1.vMax = 2000
                        Me.UCMTRL3.UCParam1.cteIng = 2031
                        Me.UCMTRL3.UCParam1.vMax = 2000
                End Select
                Me.UCMTRL1.UCParam1.vMin = 0
                Me.UCMTRL2.UCParam1.vMin = 0
                Me.UCMTRL3.UCParam1.vMin = 0
            Case 2
                Me.UCMTRL1.UCParam1.nDec = 1
                Me.UCMTRL2.UCParam1.nDec = 1
                Me.UCMTRL3.UCParam1.nDec = 1
                Select Case Me.UCInfoGral.CMBInf4.SelectedIndex
                    Case 0
                        Me.UCMTRL1.UCParam1.cteIng = 1907
                        Me.UCMTRL1.UCParam1.vMax = 894
                        Me.UCMTRL2.UCParam1.cteIng = 1907
                        Me.UCMTRL2.UCParam1.vMax = 894
                        Me.UCMTRL3.UCParam1.cteIng = 1907
                        Me.UCMTRL3.UCParam1.vMax = 894
                    Case 1
                        Me.UCMTRL1.UCParam1.cteIng = 1262
                        Me.UCMTRL1.UCParam1.vMax = 1243
                        Me.UCMTRL2.UCParam1.cteIng = 1262
                        Me.UCMTRL2.UCParam1.vMax = 1243
                        Me.UCMTRL3.UCParam1.cteIng = 1262
                        Me.UCMTRL3.UCParam1.vMax = 1243
                End Select
                Me.UCMTRL1.UCParam1.vMin = 0
                Me.UCMTRL2.UCParam1.vMin = 0
                Me.UCMTRL3.UCParam1.vMin = 0
        End Select
        ' The history and 4-20 mA controls take relay 1's scaling, so they follow whatever the
        ' block above just set.
        Me.UCHist.nDec1 = Me.UCMTRL1.UCParam1.nDec
        Me.UCHist.cteIng1 = Me.UCMTRL1.UCParam1.cteIng
        Me.UC420.nDec = Me.UCMTRL1.UCParam1.nDec
        Me.UC420.cteIng = Me.UCMTRL1.UCParam1.cteIng
    End Sub

    ''' <summary>
    ''' Polls the device log and shows the work point and relay states. LogDades is retried until it
    ''' returns 0 or intents reaches 4. Nothing here increments intents, so the loop depends on the
    ''' called routine advancing it for nonzero results.
    ''' </summary>
    Public Sub log()

        intents = 0

        While intents < 4
            Select Case LogDades()
                Case 0
                    Exit While
                Case 1
                Case 2
                Case 3
                Case 4
                Case Else
            End Select

        End While

        If intents < 4 Then
            Dim lIndexValorsLog As Integer

            ' ValorsLog is read from index 1: two bytes for the work point, scaled with relay 1's
            ' parameters, then one byte whose bits 8, 16 and 32 give the three relay states.
            lIndexValorsLog = 1
            '********* Display del punt de treball *******************
            Me.UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(lIndexValorsLog), ValorsLog(lIndexValorsLog + 1)), Me.UCMTRL1.UCParam1)
            '*********************************************************
            lIndexValorsLog += 2
            ' Dec2Bin sets the shared bit flags, which are read straight away because the next
            ' Dec2Bin call overwrites them.
            Dec2Bin(ValorsLog(lIndexValorsLog))
            Me.UCDisplay.stRL1 = bit8
            Me.UCDisplay.stRL2 = bit16
            Me.UCDisplay.stRL3 = bit32
            ' State 6 is the one set after a failed exchange. A good read moves the node to state
            ' 3, clears the title and marks the node unsaved.
            If fPresent(NodeActiu) = 6 Then
                Me.FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' After four failed attempts the node goes to state 6 and the title shows msg(18).
            ' Polling mode is also switched off and its button image reset.
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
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
    ''' Validates every applicable part and returns False if any check fails. Each check still runs
    ''' after an earlier failure, so all controls are validated in one pass. StrDescrErrors is
    ''' cleared first, and callers call presentaErrorsEdicio when the result is False. Relay checks
    ''' follow NumReles, so a node with two relays checks UCMTRL1, UCTRL1, UCMTRL2 and UCTRL2.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim resultat As Boolean
        Dim auxResCtrlRo As Boolean

        VerificaNewDades = True

        StrDescrErrors = ""

        auxResCtrlRo = Me.UCInfoGral.controlValParametre(1)
        resultat = auxResCtrlRo
        If resultat = False Then
            VerificaNewDades = False
        End If
        ' The 4-20 mA limits are checked against relay 1's parameter control, whose scaling
        ' calculaCteIng also copies to UC420.
        If es420(NodeActiu) = True Then
            auxResCtrlRo = UC420.controlValParametre(Me.UCMTRL1.UCParam1, 0)
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If
        End If

        If NumReles(NodeActiu) > 0 Then
            auxResCtrlRo = Me.UCMTRL1.controlValParametre()
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If

            auxResCtrlRo = Me.UCTRL1.controlValParametre(0)
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If
        End If

        If NumReles(NodeActiu) > 1 Then
            auxResCtrlRo = Me.UCMTRL2.controlValParametre()
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If

            auxResCtrlRo = Me.UCTRL2.controlValParametre(0)
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If
        End If

        If NumReles(NodeActiu) > 2 Then
            auxResCtrlRo = Me.UCMTRL3.controlValParametre()
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If

            auxResCtrlRo = Me.UCTRL3.controlValParametre(0)
            resultat = auxResCtrlRo
            If resultat = False Then
                VerificaNewDades = False
            End If
        End If

    End Function

    Public Sub TextesCaixes()
        '***********************************************************
        '* Descripció:  Escriu en els controls del uC amb el text
        '*              correcte depenent de l'idioma triat
        '*
        '* Paràmetres:
        '*      Entrada:
        '*      Sortida:
        '***********************************************************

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
    ''' Decodes the byte image in Valors, read from index 1 through the shared cursor idxV, into
    ''' fields and controls. The layout is: history maximum (2 bytes); 4 mA and 20 mA values (2
    ''' bytes each, only for 4-20 mA nodes); node; interface byte; refresh byte; vAnem byte; units
    ''' byte; then 14 bytes per relay. emplenaValors writes the same order, so a field added here
    ''' must be added there at the same place. prenVersio decides whether the version box is
    ''' refreshed from Versio.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        Me.LblModel.Text = model(NodeActiu)
        If prenVersio = True Then
            Me.UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Gama is the model string from its tenth character on, so the model must be at least nine
        ' characters long or Substring throws.
        Gama(NodeActiu) = model(NodeActiu).Substring(9)

        idxV = 1
        vHistMaxV_2 = Valors(idxV)
        idxV += 1
        vHistMaxV_1 = Valors(idxV)
        idxV += 1
        If es420(NodeActiu) = True Then
            vV4mA_2 = Valors(idxV)
            idxV += 1
            vV4mA_1 = Valors(idxV)
            idxV += 1
            vV4mA = AgrupaHexValues(vV4mA_2, vV4mA_1)
            vV20mA_2 = Valors(idxV)
            idxV += 1
            vV20mA_1 = Valors(idxV)
            idxV += 1
            vV20mA = AgrupaHexValues(vV20mA_2, vV20mA_1)
        End If
        ' vNode is also stored as the node's entry in nNode and shown in txtNode below.
        vNode = Valors(idxV)
        idxV += 1
        nNode(NodeActiu) = vNode
        vIdBlPant = Valors(idxV)
        idxV += 1
        vAcReLlaç = Valors(idxV)
        idxV += 1
        vAnem = Valors(idxV)
        idxV += 1
        vUnits = Valors(idxV)
        idxV += 1

        ' Each relay block is 14 bytes: detection time and reset time (2 each), two configuration
        ' bytes, then maximum detection, maximum reset, minimum detection and minimum reset
        ' thresholds (2 each). With three relays and a 4-20 mA node, the image runs 2 + 4 + 5 + 42
        ' bytes and ends at index 53.
        If NumReles(NodeActiu) > 0 Then
            vTempDetecR1_2 = Valors(idxV)
            idxV += 1
            vTempDetecR1_1 = Valors(idxV)
            idxV += 1
            vTempDetecR1 = AgrupaHexValues(vTempDetecR1_2, vTempDetecR1_1)
            vTempReposR1_2 = Valors(idxV)
            idxV += 1
            vTempReposR1_1 = Valors(idxV)
            idxV += 1
            vTempReposR1 = AgrupaHexValues(vTempReposR1_2, vTempReposR1_1)

            vConfigR1_1 = Valors(idxV)
            idxV += 1
            vConfigR1_2 = Valors(idxV)
            idxV += 1

            vVMaxDetR1_2 = Valors(idxV)
            idxV += 1
            vVMaxDetR1_1 = Valors(idxV)
            idxV += 1
            vVMaxDetR1 = AgrupaHexValues(vVMaxDetR1_2, vVMaxDetR1_1)
            vVMaxRepR1_2 = Valors(idxV)
            idxV += 1
            vVMaxRepR1_1 = Valors(idxV)
            idxV += 1
            vVMaxRepR1 = AgrupaHexValues(vVMaxRepR1_2, vVMaxRepR1_1)
            vVMinDetR1_2 = Valors(idxV)
            idxV += 1
            vVMinDetR1_1 = Valors(idxV)
            idxV += 1
            vVMinDetR1 = AgrupaHexValues(vVMinDetR1_2, vVMinDetR1_1)
            vVMinRepR1_2 = Valors(idxV)
            idxV += 1
            vVMinRepR1_1 = Valors(idxV)
            idxV += 1
            vVMinRepR1 = AgrupaHexValues(vVMinRepR1_2, vVMinRepR1_1)
        End If

        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = Valors(idxV)
            idxV += 1
            vTempDetecR2_1 = Valors(idxV)
            idxV += 1
            vTempDetecR2 = AgrupaHexValues(vTempDetecR2_2, vTempDetecR2_1)
            vTempReposR2_2 = Valors(idxV)
            idxV += 1
            vTempReposR2_1 = Valors(idxV)
            idxV += 1
            vTempReposR2 = AgrupaHexValues(vTempReposR2_2, vTempReposR2_1)

            vConfigR2_1 = Valors(idxV)
            idxV += 1
            vConfigR2_2 = Valors(idxV)
            idxV += 1

            vVMaxDetR2_2 = Valors(idxV)
            idxV += 1
            vVMaxDetR2_1 = Valors(idxV)
            idxV += 1
            vVMaxDetR2 = AgrupaHexValues(vVMaxDetR2_2, vVMaxDetR2_1)
            vVMaxRepR2_2 = Valors(idxV)
            idxV += 1
            vVMaxRepR2_1 = Valors(idxV)
            idxV += 1
            vVMaxRepR2 = AgrupaHexValues(vVMaxRepR2_2, vVMaxRepR2_1)
            vVMinDetR2_2 = Valors(idxV)
            idxV += 1
            vVMinDetR2_1 = Valors(idxV)
            idxV += 1
            vVMinDetR2 = AgrupaHexValues(vVMinDetR2_2, vVMinDetR2_1)
            vVMinRepR2_2 = Valors(idxV)
            idxV += 1
            vVMinRepR2_1 = Valors(idxV)
            idxV += 1
            vVMinRepR2 = AgrupaHexValues(vVMinRepR2_2, vVMinRepR2_1)
        End If

        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = Valors(idxV)
            idxV += 1
            vTempDetecR3_1 = Valors(idxV)
            idxV += 1
            vTempDetecR3 = AgrupaHexValues(vTempDetecR3_2, vTempDetecR3_1)
            vTempReposR3_2 = Valors(idxV)
            idxV += 1
            vTempReposR3_1 = Valors(idxV)
            idxV += 1
            vTempReposR3 = AgrupaHexValues(vTempReposR3_2, vTempReposR3_1)

            vConfigR3_1 = Valors(idxV)
            idxV += 1
            vConfigR3_2 = Valors(idxV)
            idxV += 1

            vVMaxDetR3_2 = Valors(idxV)
            idxV += 1
            vVMaxDetR3_1 = Valors(idxV)
            idxV += 1
            vVMaxDetR3 = AgrupaHexValues(vVMaxDetR3_2, vVMaxDetR3_1)
            vVMaxRepR3_2 = Valors(idxV)
            idxV += 1
            vVMaxRepR3_1 = Valors(idxV)
            idxV += 1
            vVMaxRepR3 = AgrupaHexValues(vVMaxRepR3_2, vVMaxRepR3_1)
            vVMinDetR3_2 = Valors(idxV)
            idxV += 1
            vVMinDetR3_1 = Valors(idxV)
            idxV += 1
            vVMinDetR3 = AgrupaHexValues(vVMinDetR3_2, vVMinDetR3_1)
            vVMinRepR3_2 = Valors(idxV)
            idxV += 1
            vVMinRepR3_1 = Valors(idxV)
            idxV += 1
            vVMinRepR3 = AgrupaHexValues(vVMinRepR3_2, vVMinRepR3_1)
        End If

        vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
        Me.UCHist.vHist1 = vHistMaxV

        Me.UCInfoGral.txtNode.Text = vNode
        Me.UCInfoGral.txtNode.Enabled = False
        ' The node box is editable only when the model's seventh character is 8.
        If model(NodeActiu).Substring(6, 1) = "8" Then
            Me.UCInfoGral.txtNode.Enabled = True
        End If
        Me.UCInterf.CMBIdioma.SelectedIndex = -1
        ' vIdBlPant packs the language in bits 0-1, the lock in bit 2 and the screen in bits 3-6,
        ' matching how emplenaValors builds it. For example, 45 gives language 1, lock 1 and
        ' screen 5 (45 And &H78 is 40, and 40 / 8 is 5). Refresh comes from bits 2-3 of vAcReLlaç.
        Me.UCInterf.CMBIdioma.Text = Me.UCInterf.CMBIdioma.Items.Item(vIdBlPant Mod 4)
        Me.UCInterf.CMBBloqueig.Text = Me.UCInterf.CMBBloqueig.Items.Item((vIdBlPant And &H4) / &H4)
        Me.UCInterf.CMBPantalla.Text = Me.UCInterf.CMBPantalla.Items.Item(Int((vIdBlPant And &H78) / &H8))
        Me.UCInterf.CMBRefresc.Text = Me.UCInterf.CMBRefresc.Items.Item(Int((vAcReLlaç And &HC) / &H4))
        Me.UCInfoGral.CMBInf4.SelectedIndex = -1
        ' Only vAnem Mod 2 and vUnits Mod 3 are used, so any byte value still maps to an existing
        ' item.
        Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items.Item(vAnem Mod 2)
        Me.UCInfoGral.CMBInf5.SelectedIndex = -1
        Me.UCInfoGral.CMBInf5.Text = Me.UCInfoGral.CMBInf5.Items.Item(vUnits Mod 3)
        Me.UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

        ' The 4-20 mA pair is handed to UC420 only for nodes with that output.
        If es420(NodeActiu) = True Then
            vV4mA = AgrupaHexValues(vV4mA_2, vV4mA_1)
            Me.UC420.v4mA = vV4mA
            vV20mA = AgrupaHexValues(vV20mA_2, vV20mA_1)
            Me.UC420.v20mA = vV20mA
        End If

        ' Configuration byte 1 is laid out as emplenaValors writes it. Bit 1 clear sets
        ' vDetRetardada; bits 2 and 4 give the detection range item (0, 1 or 2); bit 8 clear sets
        ' vRepRetardada; bits 16 and 32 give the reset range item; bit 64 selects the CMBAlR item
        ' and bit 128 the CMBStR item. Example: 85 (1 + 4 + 16 + 64) gives vDetRetardadaR1 False,
        ' detection range 2, vRepRetardadaR1 True, reset range 1 and CMBAlR item 1. With both
        ' range bits set, no item matches and the combo keeps its text.
        If NumReles(NodeActiu) > 0 Then
            Dec2Bin(vConfigR1_1)
            Me.vDetRetardadaR1 = Not (bit1)
            Me.vRepRetardadaR1 = Not (bit8)
            If bit2 = False And bit4 = False Then
                Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                Me.UCTRL1.CMBGDet.Text = Me.UCTRL1.CMBGDet.Items.Item(2)
            End If
            If bit16 = False And bit32 = False Then
                Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                Me.UCTRL1.CMBGRep.Text = Me.UCTRL1.CMBGRep.Items.Item(2)
            End If
            If bit64 = False Then
                Me.UCMTRL1.UcStR.CMBAlR.Text = Me.UCMTRL1.UcStR.CMBAlR.Items.Item(0)
            Else
                Me.UCMTRL1.UcStR.CMBAlR.Text = Me.UCMTRL1.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                Me.UCMTRL1.UcStR.CMBStR.Text = Me.UCMTRL1.UcStR.CMBStR.Items.Item(0)
            Else
                Me.UCMTRL1.UcStR.CMBStR.Text = Me.UCMTRL1.UcStR.CMBStR.Items.Item(1)
            End If

            ' Byte 2 is decoded only after byte 1's flags have been used, since Dec2Bin overwrites
            ' the same shared flags. Bit 2 clear enables the maximum pair and bit 4 clear the
            ' minimum pair, with their text boxes enabled to match.
            Dec2Bin(vConfigR1_2)
            vVMaxDetR1 = AgrupaHexValues(vVMaxDetR1_2, vVMaxDetR1_1)
            Me.UCMTRL1.UCParam1.vMaxDet = vVMaxDetR1
            vVMaxRepR1 = AgrupaHexValues(vVMaxRepR1_2, vVMaxRepR1_1)
            Me.UCMTRL1.UCParam1.vMaxRep = vVMaxRepR1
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

            ' These timer helpers run after the checkboxes are set because algunParamActiu reads
            ' them.
            TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, Me.algunParamActiu(1), Me.vDetRetardadaR1, Me.vRepRetardadaR1)
            AnalisiCaixesTDetRi(Me.vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(Me.vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
        End If

        ' Same decoding as relay 1, applied to relay 2's byte 1 and then byte 2.
        If NumReles(NodeActiu) > 1 Then
            Dec2Bin(vConfigR2_1)
            Me.vDetRetardadaR2 = Not (bit1)
            Me.vRepRetardadaR2 = Not (bit8)
            If bit2 = False And bit4 = False Then
                Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                Me.UCTRL2.CMBGDet.Text = Me.UCTRL2.CMBGDet.Items.Item(2)
            End If
            If bit16 = False And bit32 = False Then
                Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                Me.UCTRL2.CMBGRep.Text = Me.UCTRL2.CMBGRep.Items.Item(2)
            End If
            If bit64 = False Then
                Me.UCMTRL2.UcStR.CMBAlR.Text = Me.UCMTRL2.UcStR.CMBAlR.Items.Item(0)
            Else
                Me.UCMTRL2.UcStR.CMBAlR.Text = Me.UCMTRL2.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                Me.UCMTRL2.UcStR.CMBStR.Text = Me.UCMTRL2.UcStR.CMBStR.Items.Item(0)
            Else
                Me.UCMTRL2.UcStR.CMBStR.Text = Me.UCMTRL2.UcStR.CMBStR.Items.Item(1)
            End If

            Dec2Bin(vConfigR2_2)
            vVMaxDetR2 = AgrupaHexValues(vVMaxDetR2_2, vVMaxDetR2_1)
            Me.UCMTRL2.UCParam1.vMaxDet = vVMaxDetR2
            vVMaxRepR2 = AgrupaHexValues(vVMaxRepR2_2, vVMaxRepR2_1)
            Me.UCMTRL2.UCParam1.vMaxRep = vVMaxRepR2
            If bit2 = False Then
                Me.UCMTRL2.UCParam1.CBMax.Checked = True
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMax.Checked = False
                Me.UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If
            vVMinDetR2 = AgrupaHexValues(vVMinDetR2_2, vVMinDetR2_1)
            Me.UCMTRL2.UCParam1.vMinDet = vVMinDetR2
            vVMinRepR2 = AgrupaHexValues(vVMinRepR2_2, vVMinRepR2_1)
            Me.UCMTRL2.UCParam1.vMinRep = vVMinRepR2
            If bit4 = False Then
                Me.UCMTRL2.UCParam1.CBMin.Checked = True
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam1.CBMin.Checked = False
                Me.UCMTRL2.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

            TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, Me.algunParamActiu(2), Me.vDetRetardadaR2, Me.vRepRetardadaR2)
            AnalisiCaixesTDetRi(Me.vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(Me.vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
        End If

        ' Same decoding as relay 1, applied to relay 3's controls.
        If NumReles(NodeActiu) > 2 Then
            Dec2Bin(vConfigR3_1)
            Me.vDetRetardadaR3 = Not (bit1)
            Me.vRepRetardadaR3 = Not (bit8)
            If bit2 = False And bit4 = False Then
                Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And bit4 = False Then
                Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items.Item(1)
            End If
            If bit2 = False And bit4 = True Then
                Me.UCTRL3.CMBGDet.Text = Me.UCTRL3.CMBGDet.Items.Item(2)
            End If
            If bit16 = False And bit32 = False Then
                Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And bit32 = False Then
                Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items.Item(1)
            End If
            If bit16 = False And bit32 = True Then
                Me.UCTRL3.CMBGRep.Text = Me.UCTRL3.CMBGRep.Items.Item(2)
            End If
            If bit64 = False Then
                Me.UCMTRL3.UcStR.CMBAlR.Text = Me.UCMTRL3.UcStR.CMBAlR.Items.Item(0)
            Else
                Me.UCMTRL3.UcStR.CMBAlR.Text = Me.UCMTRL3.UcStR.CMBAlR.Items.Item(1)
            End If
            If bit128 = False Then
                Me.UCMTRL3.UcStR.CMBStR.Text = Me.UCMTRL3.UcStR.CMBStR.Items.Item(0)
            Else
                Me.UCMTRL3.UcStR.CMBStR.Text = Me.UCMTRL3.UcStR.CMBStR.Items.Item(1)
            End If

            Dec2Bin(vConfigR3_2)
            vVMaxDetR3 = AgrupaHexValues(vVMaxDetR3_2, vVMaxDetR3_1)
            Me.UCMTRL3.UCParam1.vMaxDet = vVMaxDetR3
            vVMaxRepR3 = AgrupaHexValues(vVMaxRepR3_2, vVMaxRepR3_1)
            Me.UCMTRL3.UCParam1.vMaxRep = vVMaxRepR3
            If bit2 = False Then
                Me.UCMTRL3.UCParam1.CBMax.Checked = True
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMax.Checked = False
                Me.UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If
            vVMinDetR3 = AgrupaHexValues(vVMinDetR3_2, vVMinDetR3_1)
            Me.UCMTRL3.UCParam1.vMinDet = vVMinDetR3
            vVMinRepR3 = AgrupaHexValues(vVMinRepR3_2, vVMinRepR3_1)
            Me.UCMTRL3.UCParam1.vMinRep = vVMinRepR3
            If bit4 = False Then
                Me.UCMTRL3.UCParam1.CBMin.Checked = True
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = True
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam1.CBMin.Checked = False
                Me.UCMTRL3.UCParam1.TBMinDet.Enabled = False
                Me.UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

            TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, Me.algunParamActiu(3), Me.vDetRetardadaR3, Me.vRepRetardadaR3)
            AnalisiCaixesTDetRi(Me.vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(Me.vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds Valors from the controls in the layout AplicaValors reads. ReDim without Preserve
    ''' discards the old image and zeroes the new one, sized by extreuLongRAM for the node's model
    ''' and version. Writing starts at index 1. The helper calls emplenaValorsTB and
    ''' emplenaValorsTB_TMR must advance idxV themselves, since no increment follows them here.
    ''' Callers run this before saving or sending, and on entering edit mode, where the image
    ''' becomes the snapshot that cancelling reloads.
    ''' </summary>
    Public Sub emplenaValors()


        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        idxV = 1
        '*************************Punt de Treball***************************
        emplenaValorsTB(Me.UCHist.TBHist1.Text, Me.UCMTRL1.UCParam1)
        If es420(NodeActiu) = True Then
            ' The 4 mA and 20 mA values come from vV4mA and vV20mA as last loaded by AplicaValors,
            ' not from UC420. They are converted to display form and then stored with relay 1's
            ' scaling.
            emplenaValorsTB(AdaptaValorsVisualitzacio(vV4mA, Me.UCMTRL1.UCParam1), Me.UCMTRL1.UCParam1)
            emplenaValorsTB(AdaptaValorsVisualitzacio(vV20mA, Me.UCMTRL1.UCParam1), Me.UCMTRL1.UCParam1)
        End If
        '*************************Dades node********************************
        Valors(idxV) = CInt(Me.UCInfoGral.txtNode.Text)
        idxV += 1
        '*************************Dades Interficie**************************
        Valors(idxV) = 0
        ' The language index goes in bits 0-1, the lock index times 4 in bit 2, and the screen
        ' index times 8 from bit 3 up, the inverse of the decoding in AplicaValors. For example,
        ' indices 1, 1 and 5 give 1 + 4 + 40 = 45.
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBIdioma.SelectedIndex)
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBBloqueig.SelectedIndex * &H4)
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBPantalla.SelectedIndex * &H8)
        idxV += 1
        '*******************************************************************
        Valors(idxV) = 0
        ' The refresh index times 4 lands in bits 2-3, and the other bits of this byte are written
        ' as 0.
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBRefresc.SelectedIndex * &H4)
        idxV += 1
        '*************************Dades Unitats*****************************
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or (Me.UCInfoGral.CMBInf4.SelectedIndex)
        idxV += 1
        ' This slot is not reset to 0 first, but ReDim has just zeroed the whole array, so the Or
        ' stores the units index unchanged.
        Valors(idxV) = Valors(idxV) Or (Me.UCInfoGral.CMBInf5.SelectedIndex)
        idxV += 1
        '*************************Dades Temporització***********************
        If NumReles(NodeActiu) > 0 Then
            emplenaValorsTB_TMR(Me.UCTRL1, True)
            Valors(idxV) = 0
            ' Example: CMBMDet 1, CMBGDet 2, CMBMRep 0, CMBGRep 1, CMBAlR 1 and CMBStR 0 give 1 +
            ' 4 + 0 + 16 + 64 = 85. AplicaValors reads that as detection range 2, reset range 1
            ' and CMBAlR item 1, with bit 1 set and bit 8 clear.
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGRep.SelectedIndex * &H10)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            Valors(idxV) = 0
            ' Byte 2 stores inverted flags: bit 1 when neither limit is enabled, bit 2 when the
            ' maximum is off, and bit 4 when the minimum is off. With only the maximum checked,
            ' the byte is 4.
            If Me.algunParamActiu(1) = False Then
                Valors(idxV) = Valors(idxV) Or (&H1)
            End If
            If Me.UCMTRL1.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H2)
            End If
            If Me.UCMTRL1.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H4)
            End If
            idxV += 1

            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxRep.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinRep.Text, Me.UCMTRL1.UCParam1)
        End If
        ' Relay 2 uses the same packing as relay 1.
        If NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(Me.UCTRL2, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGRep.SelectedIndex * &H10)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            Valors(idxV) = 0
            If Me.algunParamActiu(2) = False Then
                Valors(idxV) = Valors(idxV) Or (&H1)
            End If
            If Me.UCMTRL2.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H2)
            End If
            If Me.UCMTRL2.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H4)
            End If
            idxV += 1

            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxRep.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinRep.Text, Me.UCMTRL2.UCParam1)

        End If
        ' Relay 3 uses the same packing as relay 1.
        If NumReles(NodeActiu) > 2 Then
            emplenaValorsTB_TMR(Me.UCTRL3, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGDet.SelectedIndex * &H2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBMRep.SelectedIndex * &H8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGRep.SelectedIndex * &H10)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBAlR.SelectedIndex * &H40)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBStR.SelectedIndex * &H80)
            idxV += 1

            Valors(idxV) = 0
            If Me.algunParamActiu(3) = False Then
                Valors(idxV) = Valors(idxV) Or (&H1)
            End If
            If Me.UCMTRL3.UCParam1.CBMax.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H2)
            End If
            If Me.UCMTRL3.UCParam1.CBMin.Checked = False Then
                Valors(idxV) = Valors(idxV) Or (&H4)
            End If
            idxV += 1

            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxDet.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxRep.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinDet.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinRep.Text, Me.UCMTRL3.UCParam1)

        End If

    End Sub

    ''' <summary>
    ''' Sets menu availability from the node's presence state. State 6, set after failed device
    ''' exchanges, disables both save items, file recovery, editing and sending. State 4 disables
    ''' every device command. The three top menus are re-enabled first because deshabilitaMenuLocal
    ''' turns them off during transfers.
    ''' </summary>
    Public Sub controlMenusDev()

        Me.mnuFitxer.Enabled = True
        Me.MnuEdit.Enabled = True
        Me.MnuComm.Enabled = True

        If fPresent(NodeActiu) = 6 Then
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

        If fPresent(NodeActiu) = 4 Then
            Me.MnuRecuperarAparell.Enabled = False
            Me.MnuEnviarAparell.Enabled = False
            Me.MnuInspector.Enabled = False
        Else
            Me.MnuRecuperarAparell.Enabled = True
            Me.MnuInspector.Enabled = True
            If fPresent(NodeActiu) = 6 Then
                Me.MnuEnviarAparell.Enabled = False
            Else
                Me.MnuEnviarAparell.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks the three top menus while a device transfer runs; the transfer routines call
    ''' controlMenusDev afterwards to restore them.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()

        Me.mnuFitxer.Enabled = False
        Me.MnuEdit.Enabled = False
        Me.MnuComm.Enabled = False

    End Sub

    ''' <summary>
    ''' With advice True, an unsaved node prompts first: cancel aborts, no discards, and yes saves,
    ''' aborting if that save did not complete. The read is then retried as in log. On success the
    ''' read model and version are passed to NouFormulari with state 3. On failure the node is set
    ''' to state 6 and marked saved, so closing it shows no configuration prompt.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim resposta As MsgBoxResult

        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                resposta = MsgBox(msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & msg(116), vbQuestion + vbYesNoCancel)
                Select Case resposta
                    Case vbCancel
                        Exit Sub
                    Case vbNo

                    Case vbYes
                        Me.saveSpecificFile(FileName)
                        If fSalvat(NodeActiu) = False Then Exit Sub
                End Select
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        Me.deshabilitaMenuLocal()

        ' intents is reset here. The loop stops on a 0 result or when the count reaches 4.
        intents = 0

        While intents < 4
            Select Case RecuperaDades(False)
                Case 0
                    Exit While
                Case 1
                Case 2
                Case 3
                Case 4
                Case Else
            End Select

        End While

        If intents < 4 Then
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default

        ' Controls are re-enabled on both outcomes, and the toolbar and local menus are refreshed
        ' for the possibly changed state.
        fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        Me.controlMenusDev()
    End Sub

    ''' <summary>
    ''' Validation and a yes confirmation both come before anything is sent. The image is then
    ''' rebuilt and sent with the same length extreuLongRAM gave emplenaValors, so the two sizes
    ''' agree.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim resposta As Integer
        Dim lenRAM As Integer

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If
        resposta = MsgBox(msg(121), MsgBoxStyle.YesNo)

        If resposta <> vbYes Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        Me.deshabilitaMenuLocal()

        emplenaValors()
        intents = 0

        lenRAM = extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)

        While intents < 4
            ' Every nonzero result of EnviaDades simply repeats the loop; only 0 ends it before
            ' the attempt limit.
            Select Case CInt(EnviaDades(TSHG_TX, lenRAM))
                Case 0
                    Exit While
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
                Case Else
            End Select

        End While

        If intents < 4 Then
            ' Success loads the controls back from Valors without touching the version box.
            ' Failure only reports msg(102) and, unlike a failed read, does not change fPresent.
            Me.AplicaValors(False)
        Else
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default

        fPrincipal.desHabilitaControlsEntrada(False)
        controlMenusDev()
    End Sub

    ''' <summary>
    ''' Validates, packs the controls and writes the file through savefile. str is the current name
    ''' from MnuGuardar or Nothing from MnuGuardarCom. Only a returned name marks the node saved,
    ''' retitles the window and renames its tree node, so callers test fSalvat afterwards to know
    ''' whether the save happened.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim fName As String

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If
        emplenaValors()
        fName = savefile(str)
        ' For strings, = Nothing is also true for an empty result, so an empty name is treated
        ' like no file.
        If fName = Nothing Then
            Exit Sub
        Else
            fSalvat(NodeActiu) = True
            FileName = fName
            modTreeViewNode(FileName, NodeActiu)
        End If
    End Sub

    ''' <summary>
    ''' Each relay screen is set to one parameter with both maximum and minimum limits before the
    ''' shared loader fills all three.
    ''' </summary>
    Public Sub carregaTabMTreball()

        Me.UCMTRL1.UCParam1.paramMxMn = True
        Me.UCMTRL1.nParams = 1

        Me.UCMTRL2.UCParam1.paramMxMn = True
        Me.UCMTRL2.nParams = 1

        Me.UCMTRL3.UCParam1.paramMxMn = True
        Me.UCMTRL3.nParams = 1

        carregaTabMTreballGral(Me.UCMTRL1, Me.UCMTRL2, Me.UCMTRL3)
    End Sub

    ''' <summary>
    ''' Fills and localizes all user controls, then sets which tabs are usable. The language list is
    ''' rebuilt with three fixed entries plus the node's own fourth, matching the Mod 4 decoding in
    ''' AplicaValors. Communication menus are disabled when vMFuncionament is MF_OFFLINE or fromLoad
    ''' is set.
    ''' </summary>
    Public Sub LoadInstancia()
        Dim i As Integer

        Me.UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(Me.UCInfoGral, Me.UCInterf, Me.UC420, True, Me.UCHist, False, Nothing)

        Me.carregaTabMTreball()
        carregaTabTmpGral(Me.UCTRL1, Me.UCTRL2, Me.UCTRL3)

        Me.UCHist.carregausercontrol()

        canviIdiomaFormulari("SHG", Idioma, NodeActiu)
        Me.TextesCaixes()

        Me.UCInterf.CMBIdioma.Items.Clear()
        Me.UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        Me.UCInterf.CMBIdioma.Items.Add("ENGLISH")
        Me.UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        Me.UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            Me.MnuComm.Enabled = False
        Else

            If fPresent(NodeActiu) = 1 Then
            End If
        End If

        ' Models whose fourth character is Q or U also go through ctrlOpAparellCec.
        If model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If

        ' Outside edit mode every tab except TPLog is disabled, and TPLog is usable only in
        ' presence states 1 to 3.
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
        Next i

    End Sub

    ''' <summary>
    ''' Switches to edit mode. The node is marked unsaved, the current controls are packed into
    ''' Valors, and every tab except TPLog is enabled. That packed image is what surtDeEdicio(False)
    ''' reloads through AplicaValors, so cancelling returns to the values from this moment.
    ''' </summary>
    Public Sub entraEnEdicio()

        Me.MnuModData.Enabled = False
        Me.MnuAplicaCanvis.Enabled = True
        Me.MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        emplenaValors()

        Dim i As Integer

        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = True
            Else
                Me.TabControl.TabPages(i).Enabled = False
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Leaves edit mode. Cancelling reloads the snapshot from Valors and re-runs each check with
    ''' its result discarded. Accepting returns False and stays in edit mode when VerificaNewDades
    ''' fails. fSalvat stays False either way. On exit, tabs are disabled except TPLog, which is
    ''' re-enabled only in states 1 to 3.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        surtDeEdicio = True

        If aceptat = False Then
            Me.AplicaValors(False)
            Me.UCInfoGral.controlValParametre(1)
            If es420(NodeActiu) = True Then
                Me.UC420.controlValParametre(Me.UCMTRL1.UCParam1, 0)
            End If
            If NumReles(NodeActiu) > 0 Then
                Me.UCMTRL1.controlValParametre()
                Me.UCTRL1.controlValParametre(0)
            End If
            If NumReles(NodeActiu) > 1 Then
                Me.UCMTRL2.controlValParametre()
                Me.UCTRL2.controlValParametre(0)
            End If
            If NumReles(NodeActiu) > 2 Then
                Me.UCMTRL3.controlValParametre()
                Me.UCTRL3.controlValParametre(0)
            End If
        Else
            If VerificaNewDades() = False Then
                Return False
            End If
        End If

        Me.MnuModData.Enabled = True
        Me.MnuAplicaCanvis.Enabled = False
        Me.MnuCancelaCanvis.Enabled = False

        Dim i As Integer

        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next i

    End Function

    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        Me.sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        recuperarFitxer("SHG", Me.LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        Me.saveSpecificFile(FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        ' Nothing lets savefile work without a current name, unlike MnuGuardar, which passes
        ' FileName.
        Me.saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        Me.tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        Me.RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Clearing the selection first makes selecting TPLog a real change even when it is already
        ' the current tab. The handler ignores the intermediate -1 pass.
        Me.TabControl.SelectedIndex = -1
        Me.TabControl.SelectedTab = TPLog
    End Sub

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
    ''' Skips the -1 pass that MnuInspector causes; otherwise tabControlChanges runs. Opening the
    ''' timer tab re-runs the timer helpers for each present relay, since the minimum and maximum
    ''' checkboxes on the work-point tab may have changed what algunParamActiu returns.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged

        If Me.TabControl.SelectedIndex = -1 Then
            Exit Sub
        End If

        tabControlChanges(Me.TabControl)

        If Me.TabControl.SelectedTab.Name = "TPTimer" Then

            If NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, Me.algunParamActiu(1), Me.vDetRetardadaR1, Me.vRepRetardadaR1)
                AnalisiCaixesTDetRi(Me.vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(Me.vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
            End If

            If NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, Me.algunParamActiu(2), Me.vDetRetardadaR2, Me.vRepRetardadaR2)
                AnalisiCaixesTDetRi(Me.vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(Me.vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
            End If

            If NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, Me.algunParamActiu(3), Me.vDetRetardadaR3, Me.vRepRetardadaR3)
                AnalisiCaixesTDetRi(Me.vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(Me.vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)
            End If

        End If

    End Sub

End Class
