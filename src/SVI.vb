' Edits, stores and exchanges the configuration of one device node with up to three relays, each
' with a first parameter (max and min limits) and a second parameter (max only). Data moves
' between the screen controls and the shared Valors array. AplicaValors walks Valors from index 1
' with the shared idxV cursor and spreads the values over the user controls. emplenaValors
' rebuilds Valors from the controls in the same order, so the two must change together. Device
' reads, device writes and file saves all pass through Valors, and edit mode uses it as the
' snapshot that cancel restores, while menus, title and closing prompts follow the per-node
' fPresent and fSalvat flags at NodeActiu.
Imports fenviRio.Idiomes

''' <summary>
''' Works on the node chosen by the shared NodeActiu, so each per-node array used here (Gama,
''' NumReles, fPresent, fSalvat, Model, Versio) is read at that index. How many relay sections are
''' read, written and checked follows NumReles(NodeActiu), from none up to three.
''' </summary>
Public Class SVI
    Inherits System.Windows.Forms.Form

    Public vDCMax, vDCMin As String
    Public ndecvDC As Integer
    Public vRMax, vRMin As String
    Public ndecR As Integer

    'Variables de bytes reals en la RAM de l'equip
    Public vV4mA As String
    ''' <summary>
    ''' Each stored value comes from two consecutive Valors entries. The _2 byte is read first and
    ''' the _1 byte second, and AgrupaHexValues(_2, _1) joins them into the string field with no
    ''' suffix.
    ''' </summary>
    Dim vV4mA_1, vV4mA_2 As Byte
    Public vV20mA As String
    Dim vV20mA_1, vV20mA_2 As Byte
    Public vR4mA As String
    Dim vR4mA_1, vR4mA_2 As Byte
    Public vR20mA As String
    Dim vR20mA_1, vR20mA_2 As Byte
    ''' <summary>
    ''' Flag byte written right after the four 420 limit pairs. emplenaValors sets it to 6 when
    ''' parameter 1 is the 420 source and to 5 when parameter 2 is; for any other selection it keeps
    ''' the value last read from the device.
    ''' </summary>
    Dim vFlagLlC As Byte
    'Variables reals dels reles
    Public vDetRetardadaR1, vRepRetardadaR1 As Boolean
    ''' <summary>
    ''' Per-relay state. The two Booleans are the inverse of bits 0 and 3 of the relay's first
    ''' configuration byte and feed the timer box helpers. The other fields hold the raw byte pairs
    ''' and the joined values for the two timers and for the detect and reset thresholds of both
    ''' parameters; relays 2 and 3 repeat this layout.
    ''' </summary>
    Public vTempDetecR1, vTempReposR1 As String
    Public vTempDetecR1_1, vTempDetecR1_2 As Byte
    Public vTempReposR1_1, vTempReposR1_2 As Byte
    Dim vVMaxDetR1_2, vVMaxDetR1_1 As Byte
    Dim vVMaxDetR1 As String
    Dim vVMaxRepR1_2, vVMaxRepR1_1 As Byte
    Dim vVMaxRepR1 As String
    Dim vVMinDetR1_2, vVMinDetR1_1 As Byte
    Dim vVMinDetR1 As String
    Dim vVMinRepR1_2, vVMinRepR1_1 As Byte
    Dim vVMinRepR1 As String
    Dim vRMaxDetR1 As String
    Dim vRMaxDetR1_2, vRMaxDetR1_1 As Byte
    Dim vRMaxRepR1 As String
    Dim vRMaxRepR1_2, vRMaxRepR1_1 As Byte

    Public vDetRetardadaR2, vRepRetardadaR2 As Boolean
    Public vTempDetecR2, vTempReposR2 As String
    Public vTempDetecR2_1, vTempDetecR2_2 As Byte
    Public vTempReposR2_1, vTempReposR2_2 As Byte
    Dim vVMaxDetR2_2, vVMaxDetR2_1 As Byte
    Dim vVMaxDetR2 As String
    Dim vVMaxRepR2_2, vVMaxRepR2_1 As Byte
    Dim vVMaxRepR2 As String
    Dim vVMinDetR2_2, vVMinDetR2_1 As Byte
    Dim vVMinDetR2 As String
    Dim vVMinRepR2_2, vVMinRepR2_1 As Byte
    Dim vVMinRepR2 As String
    Dim vRMaxDetR2 As String
    Dim vRMaxDetR2_2, vRMaxDetR2_1 As Byte
    Dim vRMaxRepR2 As String
    Dim vRMaxRepR2_2, vRMaxRepR2_1 As Byte

    Public vDetRetardadaR3, vRepRetardadaR3 As Boolean
    Public vTempDetecR3, vTempReposR3 As String
    Public vTempDetecR3_1, vTempDetecR3_2 As Byte
    Public vTempReposR3_1, vTempReposR3_2 As Byte
    Dim vVMaxDetR3_2, vVMaxDetR3_1 As Byte
    Dim vVMaxDetR3 As String
    Dim vVMaxRepR3_2, vVMaxRepR3_1 As Byte
    Dim vVMaxRepR3 As String
    Dim vVMinDetR3_2, vVMinDetR3_1 As Byte
    Dim vVMinDetR3 As String
    Dim vVMinRepR3_2, vVMinRepR3_1 As Byte
    Dim vVMinRepR3 As String
    Dim vRMaxDetR3 As String
    Dim vRMaxDetR3_2, vRMaxDetR3_1 As Byte
    Dim vRMaxRepR3 As String
    Dim vRMaxRepR3_2, vRMaxRepR3_1 As Byte


    ''' <summary>
    ''' Bit masks of each relay's second configuration byte. emplenaValors sets &amp;H2, &amp;H4 or
    ''' &amp;H20 when parameter 1 max, parameter 1 min or parameter 2 max is unchecked, and
    ''' AplicaValors reads the same bits back. Each NOT_ value is the complement, for clearing that
    ''' bit with And.
    ''' </summary>
    Public Const MASC_MAX_TENSIO As Integer = &H2
    Public Const NOT_MASC_MAX_TENSIO As Integer = Not &H2
    Public Const MASC_MIN_TENSIO As Integer = &H4
    Public Const NOT_MASC_MIN_TENSIO As Integer = Not &H4
    Public Const MASC_MAX_R As Integer = &H20
    Public Const NOT_MASC_MAX_R As Integer = Not &H20
    ''' <summary>
    ''' Passed as the first argument to EnviaDades in sendDadesToDevice.
    ''' </summary>
    Public Const TSVI_TX As Integer = 500

    'Gestio de l'arxiu
    Private sFileName As String
    ''' <summary>
    ''' Form title captured in SVI_Load before the first FileName assignment; the setter starts
    ''' every caption with it.
    ''' </summary>
    Private originalName As String
    ''' <summary>
    ''' Setting the name also rebuilds the window title: original title, node number and colon, then
    ''' either msg(16) for a blank name or the file name without folder and without its last four
    ''' characters. Example: C:\dir\prova.abc leaves prova.abc after the last separator, 9
    ''' characters, and the second Mid keeps 9 - 4 = 5 of them, giving prova.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            sFileName = Value
            ' NodeActiu is zero-based and the title shows it one-based with two digits, so index 0
            ' appears as 01: and index 11 as 12:.
            Dim auxStrNode As String = (NodeActiu + 1).ToString
            If NodeActiu + 1 < 10 Then auxStrNode = "0" + auxStrNode
            auxStrNode = auxStrNode + ":"
            If Trim(sFileName) = "" Then
                Me.Text = originalName + " - " + auxStrNode + msg(16)
            Else
                ' Backslashes are turned into the platform separator before InStrRev, so a path
                ' written with backslashes still splits at its last folder. The first Mid only
                ' measures the bare name so the second can drop its last four characters.
                Dim strCaption As String = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                strCaption = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(strCaption) - 4)
                Me.Text = originalName + " - " + auxStrNode + strCaption
            End If
        End Set
    End Property

    'Funcio que ens diu si algun parametre esta en us
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        ' The result starts as False and is only ever set to True, so it stays False when no box
        ' is checked and for any nRele other than 1, 2 or 3. Parameter 1 counts through its min or
        ' max box and parameter 2 only through its max box, the same three boxes behind the
        ' disable bits of the second configuration byte.
        With Me
            Select Case nRele
                Case 1
                    If .UCMTRL1.UCParam1.CBMin.Checked = True Or .UCMTRL1.UCParam1.CBMax.Checked = True Then algunParamActiu = True
                    If .UCMTRL1.UCParam2.CBMax.Checked = True Then algunParamActiu = True
                Case 2
                    If .UCMTRL2.UCParam1.CBMin.Checked = True Or .UCMTRL2.UCParam1.CBMax.Checked = True Then algunParamActiu = True
                    If .UCMTRL2.UCParam2.CBMax.Checked = True Then algunParamActiu = True
                Case 3
                    If .UCMTRL3.UCParam1.CBMin.Checked = True Or .UCMTRL3.UCParam1.CBMax.Checked = True Then algunParamActiu = True
                    If .UCMTRL3.UCParam2.CBMax.Checked = True Then algunParamActiu = True
            End Select
        End With
    End Function

    Private Sub SVI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' originalName must be taken before FileName is set, because the setter builds the title
        ' from it. LoadInstancia then fills the controls, and the page icons come from the main
        ' form's image list, one index per page.
        originalName = Me.Text
        FileName = ""
        adaptaSizeScreenForm(Me, False)
        LoadInstancia()
        'Establim els icones de les pagines
        TabControl.ImageList = fPrincipal.TPagImageList
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' Closing asks two questions. First, whether to save an unsaved log: Cancel stops the close
    ''' and Yes writes the log. Second, whether to save the configuration.
    ''' </summary>
    Private Sub SVI_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim resposta As MsgBoxResult
        If UCLog.saved = False Then
            resposta = MsgBox(Idiomes.msg(149) & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
            If resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf resposta = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' A saveAllFiles value of 1 or 2 answers the second question as Yes or No without showing
        ' a dialog.
        If saveAllFiles = 1 Then
            resposta = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            resposta = MsgBoxResult.No
        Else
            ' Without a preset answer the dialog appears only while the node is unsaved. When the
            ' node is saved, resposta is never consulted further down.
            If fSalvat(modConstants.NodeActiu) = False Then resposta = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
            If resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' A Yes saves under the current name. If the node is still unsaved afterwards, because
        ' validation failed or savefile returned nothing, the close is cancelled and the edits
        ' stay on screen.
        If fSalvat(modConstants.NodeActiu) = False Then
            If resposta = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                If modConstants.fSalvat(modConstants.NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' NodeActiu is copied first, so the tree node erased is the one for this form whatever
        ' remFormulari does to the shared index.
        Dim tmpNode As Integer = modConstants.NodeActiu
        remFormulari()
        eraseTreeViewNode(tmpNode)
        ' This ends the configuration edit mode only while modeEdicio is True.
        If modeEdicio = True Then selConfiguracioEdicio(False)
    End Sub

    ''' <summary>
    ''' Only gama 500 gets fixed scaling, the same for all three relays: parameter 1 with 1 decimal,
    ''' constant 8192 and range 80 to 5000; parameter 2 with 2 decimals, constant 2048 and range 0
    ''' to 300. Any other gama keeps the values already in the controls. Gama(NodeActiu) must be set
    ''' before this runs; AplicaValors sets it from the model text.
    ''' </summary>
    Public Sub selExtremsSegonsGama()
        Dim auxGama As String
        auxGama = modConstants.Gama(NodeActiu)
        If auxGama = "500" Then
            'En un 500 cal fer un tractament especial per a tots els sensors analógics
            With Me.UCMTRL1
                .UCParam1.nDec = 1
                .UCParam1.cteIng = 8192
                .UCParam1.vMax = 5000
                .UCParam1.vMin = 80
                .UCParam2.nDec = 2
                .UCParam2.cteIng = 2048
                .UCParam2.vMax = 300
                .UCParam2.vMin = 0
            End With
            With Me.UCMTRL2
                .UCParam1.nDec = 1
                .UCParam1.cteIng = 8192
                .UCParam1.vMax = 5000
                .UCParam1.vMin = 80
                .UCParam2.nDec = 2
                .UCParam2.cteIng = 2048
                .UCParam2.vMax = 300
                .UCParam2.vMin = 0
            End With
            With Me.UCMTRL3
                .UCParam1.nDec = 1
                .UCParam1.cteIng = 8192
                .UCParam1.vMax = 5000
                .UCParam1.vMin = 80
                .UCParam2.nDec = 2
                .UCParam2.cteIng = 2048
                .UCParam2.vMax = 300
                .UCParam2.vMin = 0
            End With
        End If
        ' The history control copies relay 1 parameter 1 decimals and constant, so its maximum
        ' value is scaled like that parameter.
        UCHist.cteIng1 = Me.UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = Me.UCMTRL1.UCParam1.nDec
    End Sub

    ''' <summary>
    ''' Reads live values from the device into ValorsLog and shows them on UCDisplay. Relay 1's two
    ''' parameters are shown scaled through their own controls, together with the three relay
    ''' states.
    ''' </summary>
    Public Sub log()
        intents = 0 'inicializa intents
        ' Only a zero result leaves the loop early; every other listed result falls through and
        ' retries. intents is not changed in this loop, so ending after failures depends on the
        ' shared counter reaching 4 through the called routine, and 4 means the read failed.
        While intents < 4
            Select Case LogDades()
                Case 0
                    Exit While
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        End While
        If intents < 4 Then
            Dim l As Integer
            l = 1
            'Interpretem les dades a un format visualitzacio segons la seva escala
            With Me.UCMTRL1
                ' Entries 1-2 and 3-4 are each joined by AgrupaHexValues and scaled by
                ' AdaptaValorsVisualitzacio with the decimals and constant of that parameter's
                ' control.
                Me.UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CType(ValorsLog(l), Byte), CType(ValorsLog(l + 1), Byte)), .UCParam1)
                l = l + 2
                Me.UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CType(ValorsLog(l), Byte), CType(ValorsLog(l + 1), Byte)), .UCParam2)
                l = l + 2
            End With
            ' Entry 5 carries the relay states. After Dec2Bin, bit8, bit16 and bit32 (bits 3, 4
            ' and 5) go to relays 1, 2 and 3.
            Dec2Bin(ValorsLog(l))
            Me.UCDisplay.stRL1 = bit8
            Me.UCDisplay.stRL2 = bit16
            Me.UCDisplay.stRL3 = bit32
            ' A successful read on a node in state 6 moves it to state 3, clears the file name and
            ' marks it unsaved, as the screen now holds values that no file has.
            If fPresent(modConstants.NodeActiu) = 6 Then
                FileName = ""
                fPresent(modConstants.NodeActiu) = 3
                fSalvat(modConstants.NodeActiu) = False
            End If
        Else
            ' After four failed attempts the node goes to state 6, the title shows msg(18),
            ' polling stops and the polling button image is reset.
            FileName = msg(18)
            fPresent(modConstants.NodeActiu) = 6
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102), MsgBoxStyle.OkOnly)
            modePooling = False
            Me.UCDisplay.BtnPooling.ImageIndex = 0
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub tanca()
        ' Goes through the normal Close path, so the prompts in SVI_Closing still apply.
        Close()
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. StrDescrErrors is emptied first, and each check
    ''' runs even after an earlier one fails, so a single call collects all errors for
    ''' presentaErrorsEdicio. On a 420 node only the parameter selected in CMBSel420 is checked
    ''' against UC420.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim TotOK As Boolean = True
        Dim vOk As Boolean = True
        StrDescrErrors = ""
        vOk = Me.UCInfoGral.controlValParametre(1)
        If vOk = False Then TotOK = False
        If es420(modConstants.NodeActiu) = True Then
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0
                    vOk = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case 1
                    vOk = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
            End Select
            If vOk = False Then TotOK = False
        End If
        ' Relay sections are checked only up to NumReles(NodeActiu). Each relay checks both its
        ' working-mode control and its timer control.
        If modConstants.NumReles(NodeActiu) > 0 Then
            vOk = Me.UCMTRL1.controlValParametre()
            If vOk = False Then TotOK = False
            vOk = Me.UCTRL1.controlValParametre(0)
            If vOk = False Then TotOK = False
        End If
        If modConstants.NumReles(NodeActiu) > 1 Then
            vOk = Me.UCMTRL2.controlValParametre()
            If vOk = False Then TotOK = False
            vOk = Me.UCTRL2.controlValParametre(0)
            If vOk = False Then TotOK = False
        End If
        If modConstants.NumReles(NodeActiu) > 2 Then
            vOk = Me.UCMTRL3.controlValParametre()
            If vOk = False Then TotOK = False
            vOk = Me.UCTRL3.controlValParametre(0)
            If vOk = False Then TotOK = False
        End If
        Return TotOK
    End Function

    Public Sub TextesCaixes()
        ' Refreshes the texts of all nine controls, including relay sections beyond NumReles.
        With Me
            .UCInfoGral.TextesCaixes()
            .UCInterf.TextesCaixes()
            .UC420.TextesCaixes()
            .UCMTRL1.TextesCaixes()
            .UCMTRL2.TextesCaixes()
            .UCMTRL3.TextesCaixes()
            .UCTRL1.TextesCaixes()
            .UCTRL2.TextesCaixes()
            .UCTRL3.TextesCaixes()
        End With
    End Sub

    'Passem a la RAM els params que s'obtenen del display
    Public Sub AplicaValors(ByVal prenVersio As Boolean)
        ' Spreads the shared Valors array over the controls and needs it filled in the layout
        ' emplenaValors writes, read from index 1 through idxV. Order: history max pair; for a
        ' 420, four limit pairs and a flag; node; language/lock/screen byte; refresh/420 byte.
        ' Each relay then adds 4 timer bytes, two configuration bytes and six threshold pairs.
        ' prenVersio also copies the version text; sending and cancelling pass False. Example: one
        ' relay on a non-420 node uses indexes 1 to 23.
        Dim auxGama As String
        Me.LblModel.Text = modConstants.Model(NodeActiu)
        If prenVersio = True Then
            Me.UCInfoGral.txtVersio.Text = modConstants.Versio(NodeActiu)
        End If
        ' The gama is the model text from position 9 on. Substring throws if the model is shorter
        ' than 9 characters and gives an empty gama at exactly 9.
        auxGama = modConstants.Model(NodeActiu).Substring(9)
        modConstants.Gama(NodeActiu) = auxGama
        idxV = 1
        vHistMaxV_2 = CType(Valors(idxV), Byte) : idxV += 1
        vHistMaxV_1 = CType(Valors(idxV), Byte) : idxV += 1
        If modConstants.es420(NodeActiu) = True Then
            vV4mA_2 = CType(Valors(idxV), Byte) : idxV += 1
            vV4mA_1 = CType(Valors(idxV), Byte) : idxV += 1
            vV20mA_2 = CType(Valors(idxV), Byte) : idxV += 1
            vV20mA_1 = CType(Valors(idxV), Byte) : idxV += 1
            vR4mA_2 = CType(Valors(idxV), Byte) : idxV += 1
            vR4mA_1 = CType(Valors(idxV), Byte) : idxV += 1
            vR20mA_2 = CType(Valors(idxV), Byte) : idxV += 1
            vR20mA_1 = CType(Valors(idxV), Byte) : idxV += 1
            vFlagLlC = CType(Valors(idxV), Byte) : idxV += 1
        End If
        ' nNode keeps the node number read from the device for this node index.
        vNode = CType(Valors(idxV), Byte) : idxV += 1
        nNode(NodeActiu) = vNode
        vIdBlPant = CType(Valors(idxV), Byte) : idxV += 1
        vAcReLlaç = CType(Valors(idxV), Byte) : idxV += 1
        If modConstants.NumReles(NodeActiu) > 0 Then
            vTempDetecR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempDetecR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            ' The first configuration byte goes into _1 and the second into _2, the reverse of the
            ' threshold pairs; the decoding below reads _1 first.
            vConfigR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vConfigR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR1_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR1_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR1_1 = CType(Valors(idxV), Byte) : idxV += 1
        End If
        If modConstants.NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempDetecR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vConfigR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vConfigR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR2_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR2_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR2_1 = CType(Valors(idxV), Byte) : idxV += 1
        End If
        If modConstants.NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempDetecR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vTempReposR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vConfigR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vConfigR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxDetR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMaxRepR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinDetR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vVMinRepR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxDetR3_1 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR3_2 = CType(Valors(idxV), Byte) : idxV += 1
            vRMaxRepR3_1 = CType(Valors(idxV), Byte) : idxV += 1
        End If
        With Me.UCInfoGral
            .txtNode.Text = vNode
            .txtNode.Enabled = False
            ' The node box is editable only when the seventh model character is 8. For other
            ' models the number read from the device is shown but locked.
            If Model(modConstants.NodeActiu).Substring(6, 1) = 8 Then .txtNode.Enabled = True
        End With
        With Me
            'a la carrega del formulari el idioma nou no esta disponible encara, per tant no carrega bé l'estat de les caixes.
            'per tant li hem de posar l'estat correcte.
            With .UCInterf
                .CMBIdioma.SelectedIndex = -1
                ' vIdBlPant packs language in bits 0-1, lock in bit 2 and screen in bits 3-6, as
                ' emplenaValors writes them. Example: 30 gives language 30 Mod 4 = 2, lock (30 And
                ' 4)/4 = 1 and screen (30 And 120)/8 = 3. vAcReLlaç holds refresh in bits 2-3.
                .CMBIdioma.Text = .CMBIdioma.Items(vIdBlPant Mod 4)
                .CMBBloqueig.Text = .CMBBloqueig.Items((vIdBlPant And 4) / 4)
                .CMBPantalla.Text = .CMBPantalla.Items(Int((vIdBlPant And 120) / 8))
                .CMBRefresc.Text = .CMBRefresc.Items(Int((vAcReLlaç And 12) / 4))
            End With
            .UCInfoGral.TxtBDescripcio.Text = Idiomes.MissatgeDescriptiu()
        End With
        ' The history max value is joined and handed to UCHist whether or not the node is a 420.
        vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
        Me.UCHist.vHist1 = vHistMaxV

        If es420(modConstants.NodeActiu) = True Then
            vV4mA = AgrupaHexValues(vV4mA_2, vV4mA_1)
            vV20mA = AgrupaHexValues(vV20mA_2, vV20mA_1)
            vR4mA = AgrupaHexValues(vR4mA_2, vR4mA_1)
            vR20mA = AgrupaHexValues(vR20mA_2, vR20mA_1)
            ' The part of vAcReLlaç from bit 4 up selects the 420 source. 0 shows the V limit pair
            ' in UC420 and 1 shows the R pair. Both pairs stay stored, so emplenaValors can write
            ' the unselected one back unchanged.
            Me.UC420.CMBSel420.Text = Me.UC420.CMBSel420.Items(Int(vAcReLlaç / 16))
            Select Case (Int(vAcReLlaç / 16))
                Case 0
                    Me.UC420.v4mA = vV4mA
                    Me.UC420.v20mA = vV20mA
                Case 1
                    Me.UC420.v4mA = vR4mA
                    Me.UC420.v20mA = vR20mA
            End Select
        End If
        If modConstants.NumReles(NodeActiu) > 0 Then
            ' First configuration byte: bit 0 clear means detection delayed and bit 3 clear means
            ' reset delayed. Bits 1-2 pick item 0, 1 or 2 of the detect range box and bits 4-5 do
            ' the same for the reset range box; bits 6 and 7 choose the two UcStR boxes. Example:
            ' 149 (bits 0, 2, 4, 7) gives no detect delay, detect item 2, reset delayed, reset
            ' item 1, alarm item 0 and state item 1. With both bits of a pair set no line matches,
            ' and the box keeps its previous text.
            Dec2Bin(vConfigR1_1)
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8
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
            ' Second configuration byte: a set &H2, &H4 or &H20 bit leaves the matching check box
            ' clear and its two threshold boxes disabled, and a clear bit checks and enables them.
            ' The threshold values are loaded either way, so an unchecked limit still keeps its
            ' numbers.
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
            vRMaxDetR1 = AgrupaHexValues(vRMaxDetR1_2, vRMaxDetR1_1)
            Me.UCMTRL1.UCParam2.vMaxDet = vRMaxDetR1
            vRMaxRepR1 = AgrupaHexValues(vRMaxRepR1_2, vRMaxRepR1_1)
            Me.UCMTRL1.UCParam2.vMaxRep = vRMaxRepR1
            If bit32 = False Then
                Me.UCMTRL1.UCParam2.CBMax.Checked = True
                Me.UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL1.UCParam2.CBMax.Checked = False
                Me.UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL1.UCParam2.TBMaxRep.Enabled = False
            End If
            ' The timer boxes are rebuilt only after the check boxes above are set, because
            ' algunParamActiu(1) reads those boxes.
            TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            'Refem els relacions de les caixes temporització
            AnalisiCaixesTDetRi(vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
        End If
        ' Relays 2 and 3 repeat the relay 1 decoding on their own bytes and controls.
        If modConstants.NumReles(NodeActiu) > 1 Then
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
            vRMaxDetR2 = AgrupaHexValues(vRMaxDetR2_2, vRMaxDetR2_1)
            Me.UCMTRL2.UCParam2.vMaxDet = vRMaxDetR2
            vRMaxRepR2 = AgrupaHexValues(vRMaxRepR2_2, vRMaxRepR2_1)
            Me.UCMTRL2.UCParam2.vMaxRep = vRMaxRepR2
            If bit32 = False Then
                Me.UCMTRL2.UCParam2.CBMax.Checked = True
                Me.UCMTRL2.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL2.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL2.UCParam2.CBMax.Checked = False
                Me.UCMTRL2.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL2.UCParam2.TBMaxRep.Enabled = False
            End If
            TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            'Refem els relacions de les caixes temporització
            AnalisiCaixesTDetRi(vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
        End If
        If modConstants.NumReles(NodeActiu) > 2 Then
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
            vRMaxDetR3 = AgrupaHexValues(vRMaxDetR3_2, vRMaxDetR3_1)
            Me.UCMTRL3.UCParam2.vMaxDet = vRMaxDetR3
            vRMaxRepR3 = AgrupaHexValues(vRMaxRepR3_2, vRMaxRepR3_1)
            Me.UCMTRL3.UCParam2.vMaxRep = vRMaxRepR3
            If bit32 = False Then
                Me.UCMTRL3.UCParam2.CBMax.Checked = True
                Me.UCMTRL3.UCParam2.TBMaxDet.Enabled = True
                Me.UCMTRL3.UCParam2.TBMaxRep.Enabled = True
            Else
                Me.UCMTRL3.UCParam2.CBMax.Checked = False
                Me.UCMTRL3.UCParam2.TBMaxDet.Enabled = False
                Me.UCMTRL3.UCParam2.TBMaxRep.Enabled = False
            End If
            TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            'Refem els relacions de les caixes temporització
            AnalisiCaixesTDetRi(vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)
        End If
    End Sub

    'Passa a la RAM els params que s'obtenen del display
    Public Sub emplenaValors()
        ' Rebuilds the shared Valors from the controls in the order AplicaValors reads, so a
        ' change to one layout needs the same change in the other. Valors gets extreuLongRAM + 1
        ' entries because VB takes the upper bound. Index 0 stays unused and writing starts at 1
        ' through idxV.
        Dim respAux As String
        Valors = New Integer(extreuLongRAM(modConstants.Model(NodeActiu), modConstants.Versio(NodeActiu), False)) {}
        idxV = 1
        ' The history max value goes first, scaled with relay 1 parameter 1, the same scaling
        ' selExtremsSegonsGama gives UCHist.
        emplenaValorsTB(Me.UCHist.TBHist1.Text, Me.UCMTRL1.UCParam1)
        If es420(modConstants.NodeActiu) = True Then
            If Me.UC420.CMBSel420.SelectedIndex = 0 Then
                respAux = Me.UC420.TB4mA.Text
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam1)
                respAux = Me.UC420.TB20mA.Text
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam1)
                ' Selection 0 writes the limits typed in UC420 as parameter 1 values and sets the
                ' flag to 6. Otherwise the stored V pair is turned back into display text and
                ' re-encoded, so it passes through unchanged.
                vFlagLlC = 6
            Else
                'Esta seleccionat R per tant es modifica com si dels propis
                'parametres es tratés en comptes de les cotes d'instalació d'un 420
                respAux = AdaptaValorsVisualitzacio(Me.vV4mA, Me.UCMTRL1.UCParam1)
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam1)
                respAux = AdaptaValorsVisualitzacio(Me.vV20mA, Me.UCMTRL1.UCParam1)
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam1)
            End If
            ' The same choice applies to parameter 2: selection 1 writes the typed limits with
            ' flag 5, and any other selection re-encodes the stored R pair. With selection -1
            ' neither branch sets the flag, and the value read from the device is written.
            If Me.UC420.CMBSel420.SelectedIndex = 1 Then
                respAux = Me.UC420.TB4mA.Text
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam2)
                respAux = Me.UC420.TB20mA.Text
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam2)
                vFlagLlC = 5
            Else
                'Esta seleccionat R per tant es modifica com si dels propis
                'parametres es tratés en comptes de les cotes d'instalació d'un 420
                respAux = AdaptaValorsVisualitzacio(Me.vR4mA, Me.UCMTRL1.UCParam2)
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam2)
                respAux = AdaptaValorsVisualitzacio(Me.vR20mA, Me.UCMTRL1.UCParam2)
                emplenaValorsTB(respAux, Me.UCMTRL1.UCParam2)
            End If
            Valors(idxV) = vFlagLlC : idxV += 1
        End If
        ' CType throws if the node box does not hold a number.
        Valors(idxV) = CType(Me.UCInfoGral.txtNode.Text, Integer) : idxV = idxV + 1
        Valors(idxV) = 0
        ' Packs language, lock and screen exactly as AplicaValors decodes them. Example: language
        ' 2, lock 1, screen 3 gives 2 Or 4 Or 24 = 30. An unselected box (-1) ORs in every bit.
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBBloqueig.SelectedIndex * 4)
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBPantalla.SelectedIndex * 8)
        idxV = idxV + 1
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBRefresc.SelectedIndex * 4)
        ' Bits from 4 up carry the 420 source selection, only on 420 nodes.
        If es420(modConstants.NodeActiu) = True Then Valors(idxV) = Valors(idxV) Or (Me.UC420.CMBSel420.SelectedIndex * 16)
        idxV = idxV + 1
        If modConstants.NumReles(NodeActiu) > 0 Then
            ' Timer values are written first by emplenaValorsTB_TMR, then the two configuration
            ' bytes, then six threshold pairs, the order AplicaValors reads them. First byte
            ' example: MDet 1, GDet 2, MRep 0, GRep 1, AlR 0, StR 1 gives 1 + 4 + 16 + 128 = 149.
            emplenaValorsTB_TMR(Me.UCTRL1, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1
            Valors(idxV) = 0
            ' In VB True converts to -1, so shifting left then right by 31 gives -1 for True and 0
            ' for False. &H1 is therefore set only when none of the relay's parameters is in use.
            If ((Me.algunParamActiu(1)) << 31) >> 31 = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            ' Unchecked boxes set their disable bits; AplicaValors clears the check box again when
            ' it reads a set bit.
            If Me.UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If Me.UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If Me.UCMTRL1.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV = idxV + 1
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxRep.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinRep.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxDet.Text, Me.UCMTRL1.UCParam2)
            emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxRep.Text, Me.UCMTRL1.UCParam2)
        End If
        ' Relays 2 and 3 follow the same layout with their own controls.
        If modConstants.NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(Me.UCTRL2, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1
            Valors(idxV) = 0
            If ((Me.algunParamActiu(2)) << 31) >> 31 = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            If Me.UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If Me.UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If Me.UCMTRL2.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV = idxV + 1
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxRep.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinRep.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxDet.Text, Me.UCMTRL2.UCParam2)
            emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxRep.Text, Me.UCMTRL2.UCParam2)
        End If
        If modConstants.NumReles(NodeActiu) > 2 Then
            emplenaValorsTB_TMR(Me.UCTRL3, True)
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGRep.SelectedIndex * 16)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64)
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBStR.SelectedIndex * 128)
            idxV = idxV + 1
            Valors(idxV) = 0
            If ((Me.algunParamActiu(3)) << 31) >> 31 = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            If Me.UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2
            If Me.UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4
            If Me.UCMTRL3.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20
            idxV = idxV + 1
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxDet.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMaxRep.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinDet.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam1.TBMinRep.Text, Me.UCMTRL3.UCParam1)
            emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMaxDet.Text, Me.UCMTRL3.UCParam2)
            emplenaValorsTB(Me.UCMTRL3.UCParam2.TBMaxRep.Text, Me.UCMTRL3.UCParam2)
        End If
    End Sub

    ''' <summary>
    ''' Enables menus from the node's fPresent state. State 6 disables save, save-as, file recovery,
    ''' edit and sending; state 4 disables device recovery, sending and the inspector; other states
    ''' enable them. The file, edit and communication menus are switched back on first, undoing
    ''' deshabilitaMenuLocal.
    ''' </summary>
    Public Sub controlMenusDev()
        Me.mnuFitxer.Enabled = True
        Me.MnuEdit.Enabled = True
        Me.MnuComm.Enabled = True
        If modConstants.fPresent(modConstants.NodeActiu) = 6 Then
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
        If modConstants.fPresent(modConstants.NodeActiu) = 4 Then
            Me.MnuRecuperarAparell.Enabled = False
            Me.MnuEnviarAparell.Enabled = False
            Me.MnuInspector.Enabled = False
        Else
            Me.MnuRecuperarAparell.Enabled = True
            Me.MnuInspector.Enabled = True
            If modConstants.fPresent(modConstants.NodeActiu) = 6 Then
                Me.MnuEnviarAparell.Enabled = False
            Else
                Me.MnuEnviarAparell.Enabled = True
            End If
        End If
    End Sub

    Public Sub deshabilitaMenuLocal()
        ' Used while a device transfer runs; controlMenusDev turns these menus back on afterwards.
        Me.mnuFitxer.Enabled = False
        Me.MnuEdit.Enabled = False
        Me.MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' With advice True an unsaved node is offered for saving first. Cancel aborts; Yes saves, and
    ''' aborts if the node is still unsaved; No reads anyway and drops the edits. Input controls and
    ''' local menus are disabled for the transfer and restored at the end on success and on failure.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim r As MsgBoxResult
        If advice = True Then
            If modConstants.fSalvat(modConstants.NodeActiu) = False Then
                r = MsgBox(msg(115) & vbCrLf & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel)
                If r = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf r = MsgBoxResult.Yes Then
                    Me.saveSpecificFile(Me.FileName)
                    If modConstants.fSalvat(modConstants.NodeActiu) = False Then Exit Sub
                End If
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()
        intents = 0
        While intents < 4
            ' Same retry rule as log: only 0 ends early, and otherwise the loop relies on the
            ' shared intents counter reaching 4.
            Select Case RecuperaDades(False)
                Case 0
                    Exit While
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
            End Select
        End While
        If intents < 4 Then
            ' On success a new form is opened in state 3 with the shared modelTmp and versioTmp.
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            ' On failure the node goes to state 6 and is marked saved, so SVI_Closing asks no save
            ' question for it.
            FileName = msg(18)
            fPresent(modConstants.NodeActiu) = 6
            fSalvat(modConstants.NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(Idiomes.msg(102), MsgBoxStyle.OkOnly)
        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()
    End Sub

    ''' <summary>
    ''' Validates first and lists the errors instead of sending. After confirmation it packs Valors
    ''' and takes the count n from extreuLongRAM, the same upper bound emplenaValors gave Valors. It
    ''' then retries EnviaDades until it returns 0 or intents reaches 4.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim resposta, n As Integer
        If Me.VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
        Else
            resposta = MsgBox(msg(121), MsgBoxStyle.YesNo)
            If resposta = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                fPrincipal.desHabilitaControlsEntrada(True)
                deshabilitaMenuLocal()
                emplenaValors()
                intents = 0
                n = extreuLongRAM(modConstants.Model(NodeActiu), modConstants.Versio(NodeActiu), False)
                While intents < 4
                    Select Case CInt(EnviaDades(TSVI_TX, n))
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
                    End Select
                End While
                If intents < 4 Then
                    ' On success AplicaValors(False) reads the just-packed Valors back into the
                    ' controls and leaves the version text as it is.
                    AplicaValors(False)
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox(msg(102), MsgBoxStyle.OkOnly)
                End If
                Me.Cursor = Cursors.Default
                fPrincipal.desHabilitaControlsEntrada(False)
                controlMenusDev()
            End If
        End If
    End Sub

    'Grava al fitxer str
    Public Sub saveSpecificFile(ByVal str As String)
        ' Only validated data is packed and saved. savefile gets the current name, or vbNullString
        ' from MnuGuardarCom, and returns the path used. An empty result leaves fSalvat, the title
        ' and the tree node as they were.
        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
        Else
            emplenaValors()
            Dim strTmp As String = savefile(str)
            If strTmp = "" Then
            Else
                fSalvat(modConstants.NodeActiu) = True
                FileName = strTmp
                modTreeViewNode(Me.FileName, modConstants.NodeActiu)
            End If
        End If
    End Sub
    Public Sub carregaTabMTreball()
        ' Each relay has two parameters. paramMxMn is True only for parameter 1, the one whose min
        ' box this form also uses; parameter 2 uses only its max box, matching algunParamActiu and
        ' the three disable bits.
        Me.UCMTRL1.UCParam1.paramMxMn = True
        Me.UCMTRL1.UCParam2.paramMxMn = False
        Me.UCMTRL1.nParams = 2
        Me.UCMTRL2.UCParam1.paramMxMn = True
        Me.UCMTRL2.UCParam2.paramMxMn = False
        Me.UCMTRL2.nParams = 2
        Me.UCMTRL3.UCParam1.paramMxMn = True
        Me.UCMTRL3.UCParam2.paramMxMn = False
        Me.UCMTRL3.nParams = 2
        carregaTabMTreballGral(Me.UCMTRL1, Me.UCMTRL2, Me.UCMTRL3)
    End Sub

    ''' <summary>
    ''' Sets up the form once at load. It hides the constants section, loads the shared page
    ''' contents, applies the language and box texts, refills the language list and applies gama
    ''' scaling. Last, it locks the pages for viewing.
    ''' </summary>
    Public Sub LoadInstancia()
        'S'ha decidit anul·lar l aconstant
        Me.LabelLSC.Visible = False
        Me.TBLSC2CG.Visible = False
        Me.TBLSC3CG.Visible = False
        Me.TBLSC4CG.Visible = False
        Me.TBLSC5CG.Visible = False
        Me.TBLSC6CG.Visible = False
        Me.TBLSC7CG.Visible = False

        Me.LblCtesPndt.Visible = False
        Me.LblCtesDspl.Visible = False

        Me.LblPndt1.Visible = False
        Me.LblDspl1.Visible = False

        Me.LblPndt2.Visible = False
        Me.LblDspl2.Visible = False

        Me.LblPndt3.Visible = False
        Me.LblDspl3.Visible = False

        Me.LblPndt4.Visible = False
        Me.LblDspl4.Visible = False

        Me.LblPndt5.Visible = False
        Me.LblDspl5.Visible = False

        Me.LblPndt6.Visible = False
        Me.LblDspl6.Visible = False

        Me.LblPndt7.Visible = False
        Me.LblDspl7.Visible = False

        Me.TBDspl1.Visible = False
        Me.TBCDspl1.Visible = False
        Me.TBPndt1.Visible = False
        Me.TBCPndt1.Visible = False
        Me.TBDspl2.Visible = False
        Me.TBCDspl2.Visible = False
        Me.TBPndt2.Visible = False
        Me.TBCPndt2.Visible = False
        Me.TBDspl3.Visible = False
        Me.TBCDspl3.Visible = False
        Me.TBPndt3.Visible = False
        Me.TBCPndt3.Visible = False
        Me.TBDspl4.Visible = False
        Me.TBCDspl4.Visible = False
        Me.TBPndt4.Visible = False
        Me.TBCPndt4.Visible = False
        Me.TBDspl5.Visible = False
        Me.TBCDspl5.Visible = False
        Me.TBPndt5.Visible = False
        Me.TBCPndt5.Visible = False
        Me.TBDspl6.Visible = False
        Me.TBCDspl6.Visible = False
        Me.TBPndt6.Visible = False
        Me.TBCPndt6.Visible = False
        Me.TBDspl7.Visible = False
        Me.TBCDspl7.Visible = False
        Me.TBPndt7.Visible = False
        Me.TBCPndt7.Visible = False

        ' Each shared loader receives this form's own controls. The trailing arguments of the
        ' general-page loader pick which optional parts apply to this model.
        Me.UCInfoGral.carregaUserControl()

        carregaTabPageGeneralGral(Me.UCInfoGral, Me.UCInterf, Me.UC420, True, Me.UCHist, False, Nothing)

        carregaTabMTreball()

        carregaTabTmpGral(Me.UCTRL1, Me.UCTRL2, Me.UCTRL3)

        Me.UCHist.carregausercontrol()
        canviIdiomaFormulari("SVI", modConstants.Idioma, modConstants.NodeActiu)
        TextesCaixes() 'Aquesta funcio només omple els texts de les caixes

        'Carregem la caixa comba d'Idioma de segona fase amb el nom de l'àrea
        Me.UCInterf.CMBIdioma.Items.Clear()
        ' The four items give indexes 0 to 3, the range of the language bits that emplenaValors
        ' packs and AplicaValors decodes with Mod 4. The fourth name depends on the node.
        Me.UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        Me.UCInterf.CMBIdioma.Items.Add("ENGLISH")
        Me.UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        Me.UCInterf.CMBIdioma.Items.Add(modConstants.QuartIdioma(NodeActiu))

        ' Called after the controls are loaded, so on a gama 500 node the fixed scaling replaces
        ' whatever the loaders set.
        selExtremsSegonsGama()

        ' The communication menu is off in offline mode or when fromLoad is set.
        If modConstants.vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            Me.MnuComm.Enabled = False
        End If
        Dim auxStr As String = modConstants.Model(NodeActiu)
        ' A fourth model character of Q or U hands the form to ctrlOpAparellCec.
        If auxStr.Substring(3, 1).ToUpper = "Q" Or auxStr.Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If
        Dim i As Integer
        ' The form starts read-only. Every page except TPLog is disabled, and TPLog is enabled
        ' only for fPresent states 1, 2 and 3; entraEnEdicio reverses this.
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
            Else
                If modConstants.fPresent(modConstants.NodeActiu) = 1 Or modConstants.fPresent(modConstants.NodeActiu) = 2 Or modConstants.fPresent(modConstants.NodeActiu) = 3 Then
                    Me.TabControl.TabPages(i).Enabled = True
                Else
                    Me.TabControl.TabPages(i).Enabled = False
                End If
            End If
        Next

    End Sub
    Public Sub entraEnEdicio()
        ' Entering edit mode marks the node unsaved and packs the current controls into Valors.
        ' That snapshot is what surtDeEdicio(False) reloads through AplicaValors when changes are
        ' cancelled. Every page but the log becomes editable.
        Me.MnuModData.Enabled = False
        Me.MnuAplicaCanvis.Enabled = True
        Me.MnuCancelaCanvis.Enabled = True
        fSalvat(modConstants.NodeActiu) = False
        emplenaValors()
        Dim i As Integer
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = True
            Else
                Me.TabControl.TabPages(i).Enabled = False
            End If
        Next
    End Sub
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
        ' Cancel (aceptat False) reloads the snapshot and reruns the checks, ignoring their
        ' results, so the checks see the restored values. Accept returns False and stays in edit
        ' mode while validation fails.
        If aceptat = False Then
            'Reposem els valors
            AplicaValors(False)
            Me.UCInfoGral.controlValParametre(1)
            If es420(modConstants.NodeActiu) = True Then
                Select Case UC420.CMBSel420.SelectedIndex
                    Case 0
                        UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                    Case 1
                        UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                End Select
            End If
            If modConstants.NumReles(NodeActiu) > 0 Then
                Me.UCMTRL1.controlValParametre()
                Me.UCTRL1.controlValParametre(0)
            End If
            If modConstants.NumReles(NodeActiu) > 1 Then
                Me.UCMTRL2.controlValParametre()
                Me.UCTRL2.controlValParametre(0)
            End If
            If modConstants.NumReles(NodeActiu) > 2 Then
                Me.UCMTRL3.controlValParametre()
                Me.UCTRL3.controlValParametre(0)
            End If
        Else
            If VerificaNewDades() = False Then
                surtDeEdicio = False
                Exit Function
            End If
        End If
        ' Back in view mode, the editable pages lock again. TPLog is enabled for fPresent 1 to 3
        ' and otherwise stays disabled, as edit mode left it.
        Me.MnuModData.Enabled = True
        Me.MnuAplicaCanvis.Enabled = False
        Me.MnuCancelaCanvis.Enabled = False
        Dim i As Integer
        For i = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(i).Name <> "TPLog" Then
                Me.TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(modConstants.NodeActiu) = 1 Or fPresent(modConstants.NodeActiu) = 2 Or fPresent(modConstants.NodeActiu) = 3 Then
                    Me.TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next
        ' Reaching here means the form has left edit mode.
        Return True
    End Function


    'START DEL CONTROL DE MENUS
    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        Me.sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' recuperarFitxer gets the form kind and the model shown in LblModel.
        recuperarFitxer("SVI", Me.LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        Me.saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        ' vbNullString hands saveSpecificFile no file name.
        Me.saveSpecificFile(vbNullString)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        Me.tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        Me.RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Setting -1 first means selecting TPLog raises SelectedIndexChanged even when TPLog was
        ' already selected. The event for -1 itself returns at once.
        Me.TabControl.SelectedIndex = -1
        Me.TabControl.SelectedTab = Me.TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' Entering and leaving edit mode go through entraEnEdicioGeneral and surtDeEdicioGeneral,
        ' with True to accept and False to cancel.
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub
    'END DEL CONTROL DE MENUS
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' With index -1 there is no SelectedTab, so nothing runs. The Timer page rebuilds its
        ' boxes on every visit, because the check boxes on the working-mode page drive
        ' algunParamActiu; the delay flags come from the last AplicaValors.
        If Me.TabControl.SelectedIndex = -1 Then Exit Sub
        tabControlChanges(Me.TabControl)
        If Me.TabControl.SelectedTab.Name = "TPTimer" Then
            If modConstants.NumReles(NodeActiu) > 0 Then
                TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                'Refem els relacions de les caixes temporització
                AnalisiCaixesTDetRi(vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
            End If
            If modConstants.NumReles(NodeActiu) > 1 Then
                TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
            End If
            If modConstants.NumReles(NodeActiu) > 2 Then
                TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)
            End If
        End If
    End Sub
End Class
