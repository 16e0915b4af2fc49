' Windows form that edits the configuration of one device node: general and interface settings, an
' optional 4-20 mA calibration pair, and up to three relays, each with voltage limits, a maximum
' on a second parameter, and detection/reset timing. Data moves between the controls and the
' shared Valors byte buffer. AplicaValors decodes the buffer into the controls, and emplenaValors
' encodes the controls back in the same field order, with the shared idxV as the cursor. Device
' reads, device writes, file saves and cancelled edits all pass through that buffer. The node is
' taken from NodeActiu throughout, and the per-node arrays fPresent and fSalvat hold its state
' code and saved flag. VerificaNewDades runs before both send and save, and the bitN flags set by
' Dec2Bin are shared scratch state that each decode step overwrites.
Imports System.ComponentModel
Imports System.Math


Public Class SVC

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public vDCMax, vDCMin As String
    Public ndecvDC As Integer
    Public vRMax, vRMin As String
    Public ndecR As Integer
    Public vV4mA As String
    ''' <summary>
    ''' Raw bytes of the calibration points as AplicaValors reads them from Valors. They are kept so
    ''' that emplenaValors can write back the pair that is not being edited. The matching Public
    ''' strings hold the values rejoined by AgrupaHexValues.
    ''' </summary>
    Private vV4mA_1, vV4mA_2 As Byte
    Public vV20mA As String
    Private vV20mA_1, vV20mA_2 As Byte
    Public vR4mA As String
    Private vR4mA_1, vR4mA_2 As Byte
    Public vR20mA As String
    Private vR20mA_1, vR20mA_2 As Byte
    ''' <summary>
    ''' Flag byte at the end of the 4-20 block. AplicaValors loads it. emplenaValors replaces it
    ''' with &amp;HE or &amp;HD for selector index 0 or 1, and otherwise writes the loaded value
    ''' back unchanged.
    ''' </summary>
    Private vFlagLlC As Byte
    ''' <summary>
    ''' True when bit 0 of the relay's first config byte is clear, which is how emplenaValors
    ''' encodes detection-mode combo index 0. The timer tab handler reads these flags again each
    ''' time the tab is shown.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean
    ''' <summary>
    ''' Each timing value arrives from Valors as a byte pair stored in _2 then _1 order, the same
    ''' order used for every other pair in this form.
    ''' </summary>
    Public vTempDetecR1 As String, vTempDetecR1_1 As Byte, vTempDetecR1_2 As Byte, vTempReposR1 As String, vTempReposR1_1 As Byte, vTempReposR1_2 As Byte
    'Variable Valors Relé 1
    Private vVMaxDetR1_2, vVMaxDetR1_1 As Byte, vVMaxDetR1 As String
    Private vVMaxRepR1_2, vVMaxRepR1_1 As Byte, vVMaxRepR1 As String
    Private vVMinDetR1_2, vVMinDetR1_1 As Byte, vVMinDetR1 As String
    Private vVMinRepR1_2, vVMinRepR1_1 As Byte, vVMinRepR1 As String
    Private vRMaxDetR1_2, vRMaxDetR1_1 As Byte, vRMaxDetR1 As String
    Private vRMaxRepR1_2, vRMaxRepR1_1 As Byte, vRMaxRepR1 As String

    Public vDetRetardadaR2 As Boolean
    Public vRepRetardadaR2 As Boolean
    Public vTempDetecR2 As String, vTempDetecR2_1 As Byte, vTempDetecR2_2 As Byte, vTempReposR2 As String, vTempReposR2_1 As Byte, vTempReposR2_2 As Byte
    'Variable Valors Relé 2
    Private vVMaxDetR2_2, vVMaxDetR2_1 As Byte, vVMaxDetR2 As String
    Private vVMaxRepR2_2, vVMaxRepR2_1 As Byte, vVMaxRepR2 As String
    Private vVMinDetR2_2, vVMinDetR2_1 As Byte, vVMinDetR2 As String
    Private vVMinRepR2_2, vVMinRepR2_1 As Byte, vVMinRepR2 As String
    Private vRMaxDetR2 As String, vRMaxDetR2_2, vRMaxDetR2_1 As Byte, vRMaxRepR2 As String, vRMaxRepR2_2, vRMaxRepR2_1 As Byte

    Public vDetRetardadaR3 As Boolean
    Public vRepRetardadaR3 As Boolean
    Public vTempDetecR3 As String, vTempDetecR3_1 As Byte, vTempDetecR3_2 As Byte, vTempReposR3 As String, vTempReposR3_1 As Byte, vTempReposR3_2 As Byte
    'Variable Valors Relé 3
    Private vVMaxDetR3_2, vVMaxDetR3_1 As Byte, vVMaxDetR3 As String
    Private vVMaxRepR3_2, vVMaxRepR3_1 As Byte, vVMaxRepR3 As String
    Private vVMinDetR3_2, vVMinDetR3_1 As Byte, vVMinDetR3 As String
    Private vVMinRepR3_2, vVMinRepR3_1 As Byte, vVMinRepR3 As String
    Private vRMaxDetR3 As String, vRMaxDetR3_2, vRMaxDetR3_1 As Byte, vRMaxRepR3 As String, vRMaxRepR3_2, vRMaxRepR3_1 As Byte

    ''' <summary>
    ''' Masks for the relay's second config byte. A set bit means that limit's checkbox is clear.
    ''' AplicaValors tests the same positions through bit2, bit4 and bit32. The NOT_ forms are
    ''' 32-bit complements: &amp;HFFFFFFFD has every bit set except &amp;H2.
    ''' </summary>
    Public Const MASC_MAX_TENSIO = &H2 '00000010
    Public Const NOT_MASC_MAX_TENSIO = &HFFFFFFFD '11111101
    Public Const MASC_MIN_TENSIO = &H4 '00000100
    Public Const NOT_MASC_MIN_TENSIO = &HFFFFFFFB '11111011
    Public Const MASC_MAX_R = &H20 '00100000
    Public Const NOT_MASC_MAX_R = &HFFFFFFDF '11011111

    ''' <summary>
    ''' Passed as the first argument of EnviaDades when sending the configuration.
    ''' </summary>
    Public Const TSVC_TX = 500

    Private sFileName As String
    Private originalName As String
    Public Property FileName() As String
        Set(ByVal Value As String)
            sFileName = Value
            Dim nodeAct As String = NodeActiu + 1
            Dim res As String
            ' Pads single-digit node numbers, so node index 0 becomes "01".
            If (NodeActiu + 1) < 10 Then nodeAct = "0" & nodeAct
            nodeAct = nodeAct & ":"
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & nodeAct & msg(16)
            Else
                ' Backslashes are normalised to the platform separator so InStrRev finds the last
                ' one. Mid from the next character keeps only the file name with its extension.
                res = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Same start position, but the length is cut by four to drop a dot and a
                ' three-letter extension.
                res = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(res) - 4)
                Me.Text = originalName & " - " & nodeAct & res
            End If
        End Set

        Get
            Return (sFileName)
        End Get
    End Property

    ''' <summary>
    ''' Returns True when any of the three limit checkboxes of relay nRele is ticked: Param1
    ''' minimum, Param1 maximum or Param2 maximum. A relay number other than 1-3 gives False.
    ''' emplenaValors uses this to set bit 0 of the second config byte, and the timing helpers use
    ''' it to decide the timing combo texts.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        With Me
            Select Case nRele
                Case 1
                    If .UCMTRL1.UCParam1.CBMin.Checked = True Or .UCMTRL1.UCParam1.CBMax.Checked = True Then Return True
                    If .UCMTRL1.UCParam2.CBMax.Checked = True Then Return True
                Case 2
                    If .UCMTRL2.UCParam1.CBMin.Checked = True Or .UCMTRL2.UCParam1.CBMax.Checked = True Then Return True
                    If .UCMTRL2.UCParam2.CBMax.Checked = True Then Return True
                Case 3
                    If .UCMTRL3.UCParam1.CBMin.Checked = True Or .UCMTRL3.UCParam1.CBMax.Checked = True Then Return True
                    If .UCMTRL3.UCParam2.CBMax.Checked = True Then Return True
            End Select
        End With
        Return False
    End Function

    ''' <summary>
    ''' originalName must be read before FileName is assigned, because the FileName setter builds
    ''' the title from it. The blank name then shows the msg(16) placeholder.
    ''' </summary>
    Private Sub SVC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        originalName = Me.Text
        FileName = ""
        adaptaSizeScreenForm(Me, False)
        LoadInstancia()
        ' Tab icons come from the main form's shared image list, so the indexes 0-3 below refer to
        ' that list.
        Me.TabControl.ImageList = Inici.fPrincipal.TPagImageList
        Me.TPGral.ImageIndex = 0
        Me.TPMTreball.ImageIndex = 1
        Me.TPTimer.ImageIndex = 2
        Me.TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' First offers to save an unsaved log, then the configuration. Cancel at either prompt, or a
    ''' configuration save that leaves fSalvat False, keeps the form open. Only after that is the
    ''' form removed and its tree node erased.
    ''' </summary>
    Private Sub SVC_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim res As MsgBoxResult
        If Me.UCLog.saved = False Then
            ' Style 3 is YesNoCancel. Yes writes the log through UCLog.gravaLog, No discards it,
            ' and Cancel aborts the close.
            res = MsgBox(msg(149) + Chr(13) + Chr(10) + msg(116), 3, msg(114))
            If res = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
            If res = MsgBoxResult.Yes Then
                Me.UCLog.gravaLog()
            End If
        End If
        ' When saveAllFiles is 1 (save) or 2 (discard), every closing form takes that answer
        ' without a prompt. Otherwise the user is asked only if this node is unsaved.
        If saveAllFiles = 1 Then
            res = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            res = MsgBoxResult.No
        Else
            If fSalvat(NodeActiu) = False Then
                res = MsgBox(msg(115) & vbCrLf & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel)
            End If
            If res = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' A save that fails validation or gets no path back from savefile leaves fSalvat False,
        ' and that is the signal used here to cancel the close.
        If fSalvat(NodeActiu) = False Then
            If res = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The node index is copied before remFormulari runs, so the tree node erased is the one
        ' this form belonged to even if the call changes NodeActiu.
        Dim nodeDel As Integer
        nodeDel = NodeActiu
        remFormulari()
        eraseTreeViewNode(nodeDel)
        ' When the global edit mode is on, the shared edit configuration is switched off as the
        ' form goes away.
        If modeEdicio = True Then
            selConfiguracioEdicio(False)
        End If
    End Sub

    ''' <summary>
    ''' Sets the decimals, the cteIng constant and the vMin..vMax limits of both parameters of all
    ''' three relay controls from the node's range string. Param2 gets the same values in every
    ''' range: 2 decimals, 2280, 0..300. A range string not listed leaves the controls as they were.
    ''' The relay 1 settings are then copied to the history control.
    ''' </summary>
    Public Sub selExtremsSegonsGama()
        Dim Gama As String
        ' Qualified with the module name because the local Gama hides the module array. The range
        ' string itself is cut from the model name in AplicaValors.
        Gama = modConstants.Gama(NodeActiu)
        If Gama = "12V" Then
            With UCMTRL1.UCParam1
                .nDec = 2
                .cteIng = 800
                .vMax = 1500
                .vMin = 900
            End With
            With UCMTRL1.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL2.UCParam1
                .nDec = 2
                .cteIng = 800
                .vMax = 1500
                .vMin = 900
            End With
            With UCMTRL2.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL3.UCParam1
                .nDec = 2
                .cteIng = 800
                .vMax = 1500
                .vMin = 900
            End With
            With UCMTRL3.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
        ElseIf Gama = "24V" Then
            With UCMTRL1.UCParam1
                .nDec = 2
                .cteIng = 1600
                .vMax = 3000
                .vMin = 1800
            End With
            With UCMTRL1.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL2.UCParam1
                .nDec = 2
                .cteIng = 1600
                .vMax = 3000
                .vMin = 1800
            End With
            With UCMTRL2.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL3.UCParam1
                .nDec = 2
                .cteIng = 1600
                .vMax = 3000
                .vMin = 1800
            End With
            With UCMTRL3.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
        ElseIf Gama = "48V" Then
            With UCMTRL1.UCParam1
                .nDec = 2
                .cteIng = 9120
                .vMax = 6000
                .vMin = 3600
            End With
            With UCMTRL1.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL2.UCParam1
                .nDec = 2
                .cteIng = 9120
                .vMax = 6000
                .vMin = 3600
            End With
            With UCMTRL2.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL3.UCParam1
                .nDec = 2
                .cteIng = 9120
                .vMax = 6000
                .vMin = 3600
            End With
            With UCMTRL3.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
        ElseIf Gama = "72V" Then
            With UCMTRL1.UCParam1
                .nDec = 2
                .cteIng = 4800
                .vMax = 9000
                .vMin = 5400
            End With
            With UCMTRL1.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL2.UCParam1
                .nDec = 2
                .cteIng = 4800
                .vMax = 9000
                .vMin = 5400
            End With
            With UCMTRL2.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL3.UCParam1
                .nDec = 2
                .cteIng = 4800
                .vMax = 9000
                .vMin = 5400
            End With
            With UCMTRL3.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
        ElseIf Gama = "125" Then
            With UCMTRL1.UCParam1
                .nDec = 1
                .cteIng = 832
                .vMax = 1563
                .vMin = 938
            End With
            With UCMTRL1.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL2.UCParam1
                .nDec = 1
                .cteIng = 832
                .vMax = 1563
                .vMin = 938
            End With
            With UCMTRL2.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
            With UCMTRL3.UCParam1
                .nDec = 1
                .cteIng = 832
                .vMax = 1563
                .vMin = 938
            End With
            With UCMTRL3.UCParam2
                .nDec = 2
                .cteIng = 2280
                .vMax = 300
                .vMin = 0
            End With
        End If
        ' The history control shows values in relay 1's units, so it must be updated after the
        ' range values above are set.
        With UCHist
            .cteIng1 = UCMTRL1.UCParam1.cteIng
            .nDec1 = UCMTRL1.UCParam1.nDec
            .cteIng2 = UCMTRL1.UCParam2.cteIng
            .nDec2 = UCMTRL1.UCParam2.nDec
        End With
    End Sub

    ''' <summary>
    ''' Reads live values from the device and shows them in UCDisplay. After retries run out it
    ''' marks the node as state 6 and stops polling.
    ''' </summary>
    Public Sub log()
        intents = 0
        ' intents is reset here but not changed inside this loop. The loop ends when LogDades
        ' returns 0 or when the shared counter reaches 4. Return codes 1-6 fall through and retry.
        Do While intents < 4

            Select Case modComunicacions.LogDades()
                Case Is = 0
                    GoTo LogicaExit
                Case Is = 1
                Case Is = 2
                Case Is = 3
                Case Is = 4
                Case Is = 5
                Case Is = 6
            End Select
        Loop

LogicaExit:

        If intents < 4 Then
            Dim idx As Integer
            idx = 1

            ' ValorsLog is read from index 1. Slots 1-2 join into the Param1 reading and slots 3-4
            ' into the Param2 reading, each scaled for display by its parameter control. Slot 5 is
            ' the status byte.
            Me.UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idx), ValorsLog(idx + 1)), Me.UCMTRL1.UCParam1)
            idx = idx + 2
            Me.UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idx), ValorsLog(idx + 1)), Me.UCMTRL1.UCParam2)
            idx = idx + 2

            ' Dec2Bin spreads the status byte into the shared bitN flags. Bits &H8, &H10 and &H20
            ' become the three relay state indicators.
            Dec2Bin(ValorsLog(idx))
            Me.UCDisplay.stRL1 = bit8
            Me.UCDisplay.stRL2 = bit16
            Me.UCDisplay.stRL3 = bit32

            ' A node left in state 6 by an earlier failure has answered again. It moves to state 3
            ' with a blank name and is marked unsaved.
            If fPresent(NodeActiu) = 6 Then
                Me.FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' Failure path: the title shows msg(18), and state 6 makes controlMenusDev disable
            ' saving, editing and sending. Polling is switched off and its button reset.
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
    ''' Runs every applicable control check with no early exit, so each one can add its text to
    ''' StrDescrErrors. The result is True only if all checks pass. "If resultat Then resultat =
    ''' ..." keeps the first False.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim resultat As Boolean = True

        Dim ResultatParcial As Boolean 'Variable auxiliar que conté la validació de cada valor
        With Me
            ' The error text is cleared first so that presentaErrorsEdicio shows only this run's
            ' errors.
            StrDescrErrors = ""
            ResultatParcial = .UCInfoGral.controlValParametre(1)
            If resultat Then resultat = ResultatParcial
            If es420(NodeActiu) = True Then
                ' Only the parameter selected in the 4-20 combo is checked. Any other index leaves
                ' ResultatParcial at the general result, so nothing extra is added.
                Select Case .UC420.CMBSel420.SelectedIndex
                    Case Is = 0
                        ResultatParcial = .UC420.controlValParametre(.UCMTRL1.UCParam1, 0)
                    Case Is = 1
                        ResultatParcial = .UC420.controlValParametre(.UCMTRL1.UCParam2, 0)
                End Select
                If resultat Then resultat = ResultatParcial
            End If

            ' Relay checks follow NumReles, so a node with one relay never validates the hidden
            ' relay 2 and 3 tabs.
            If NumReles(NodeActiu) > 0 Then
                ResultatParcial = .UCMTRL1.controlValParametre()
                If resultat Then resultat = ResultatParcial
                ResultatParcial = .UCTRL1.controlValParametre(0)
                If resultat Then resultat = ResultatParcial
            End If

            If NumReles(NodeActiu) > 1 Then
                ResultatParcial = .UCMTRL2.controlValParametre()
                If resultat Then resultat = ResultatParcial
                ResultatParcial = .UCTRL2.controlValParametre(0)
                If resultat Then resultat = ResultatParcial
            End If
            If NumReles(NodeActiu) > 2 Then
                ResultatParcial = .UCMTRL3.controlValParametre()
                If resultat Then resultat = ResultatParcial
                ResultatParcial = .UCTRL3.controlValParametre(0)
                If resultat Then resultat = ResultatParcial
            End If
        End With

        Return resultat
    End Function

    ''' <summary>
    ''' Refreshes the fixed texts of every sub-control, all three relays included, whatever NumReles
    ''' is.
    ''' </summary>
    Public Sub TextesCaixes()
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

    ''' <summary>
    ''' Decodes Valors from index 1 into the fields and controls. The read order must match the
    ''' write order in emplenaValors exactly, so any new field needs a matching change in both.
    ''' prenVersio also copies the stored version into the general tab.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        LblModel.Text = Model(NodeActiu)

        If prenVersio = True Then
            UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Everything after the first nine characters of the model becomes the range string. For
        ' example "ABCDEFGHI24V" gives "24V", which selExtremsSegonsGama then matches. A model
        ' shorter than ten characters throws here.
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)
        ' Layout: history pair (1-2); if 4-20, four calibration pairs and a flag (3-11); then
        ' node, interface byte and action byte; then 18 bytes per relay. With 4-20 and three
        ' relays, relay 1 occupies 15-32, relay 2 33-50 and relay 3 51-68.
        idxV = 1
        vHistMaxV_2 = Valors(idxV)
        idxV = idxV + 1
        vHistMaxV_1 = Valors(idxV)
        idxV = idxV + 1

        ' These nine bytes exist only for 4-20 nodes. Without them, the node byte moves to index 3
        ' and relay 1 starts at 6.
        If es420(NodeActiu) = True Then
            vV4mA_2 = Valors(idxV)
            idxV = idxV + 1
            vV4mA_1 = Valors(idxV)
            idxV = idxV + 1
            vV20mA_2 = Valors(idxV)
            idxV = idxV + 1
            vV20mA_1 = Valors(idxV)
            idxV = idxV + 1

            vR4mA_2 = Valors(idxV)
            idxV = idxV + 1
            vR4mA_1 = Valors(idxV)
            idxV = idxV + 1
            vR20mA_2 = Valors(idxV)
            idxV = idxV + 1
            vR20mA_1 = Valors(idxV)
            idxV = idxV + 1

            vFlagLlC = Valors(idxV)
            idxV = idxV + 1
        End If

        vNode = Valors(idxV)
        idxV = idxV + 1
        nNode(NodeActiu) = vNode

        vIdBlPant = Valors(idxV)
        idxV = idxV + 1
        vAcReLlaç = Valors(idxV)
        idxV = idxV + 1

        ' Per relay: detection time pair, reset time pair, two config bytes (read _1 first), then
        ' the max-detect, max-reset, min-detect and min-reset voltage pairs and the Param2
        ' max-detect and max-reset pairs.
        If NumReles(NodeActiu) > 0 Then
            vTempDetecR1_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR1_1 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR1_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR1_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR1_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR1_2 = Valors(idxV)
            idxV = idxV + 1

            vVMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vVMinDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinDetR1_1 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1
        End If
        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR2_1 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR2_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR2_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR2_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR2_2 = Valors(idxV)
            idxV = idxV + 1

            vVMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vVMinDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinDetR2_1 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = Valors(idxV)
            idxV = idxV + 1
            vTempDetecR3_1 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR3_2 = Valors(idxV)
            idxV = idxV + 1
            vTempReposR3_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR3_1 = Valors(idxV)
            idxV = idxV + 1
            vConfigR3_2 = Valors(idxV)
            idxV = idxV + 1

            vVMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vVMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vVMinDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinDetR3_1 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vVMinRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vRMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vRMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        With Me
            .UCInfoGral.txtNode.Text = vNode
            .UCInfoGral.txtNode.Enabled = False
            ' The node number can be edited only when the model's seventh character is 8. CDbl
            ' throws if that character is not numeric.
            If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then
                .UCInfoGral.txtNode.Enabled = True
            End If

            .UCInterf.CMBIdioma.SelectedIndex = -1
            ' The interface byte packs three indexes: bits 0-1 for language, bit 2 for lock, bits
            ' 3-6 for screen. For 45 (&H2D): 45 Mod 4 = 1, (45 And 4)/4 = 1, and (45 And &H78)/8 =
            ' 40/8 = 5. emplenaValors rebuilds it as 1 + 1*4 + 5*8 = 45.
            .UCInterf.CMBIdioma.Text = .UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)
            .UCInterf.CMBBloqueig.Text = .UCInterf.CMBBloqueig.Items((vIdBlPant And &H4) / 4)
            .UCInterf.CMBPantalla.Text = .UCInterf.CMBPantalla.Items(Int((vIdBlPant And &H78) / 8))
            ' The action byte keeps the refresh index in bits 2-3 and the 4-20 selector from bit 4
            ' up. For 20 (&H14), refresh is (20 And &HC)/4 = 1 and the selector is Int(20/16) = 1.
            .UCInterf.CMBRefresc.Text = .UCInterf.CMBRefresc.Items(Int((vAcReLlaç And &HC) / 4))

            .UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()

            vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
            .UCHist.vHist1 = vHistMaxV
            If es420(NodeActiu) = True Then
                vV4mA = AgrupaHexValues(vV4mA_2, vV4mA_1)
                vV20mA = AgrupaHexValues(vV20mA_2, vV20mA_1)
                vR4mA = AgrupaHexValues(vR4mA_2, vR4mA_1)
                vR20mA = AgrupaHexValues(vR20mA_2, vR20mA_1)
                ' Index 0 shows the voltage calibration pair and index 1 the Param2 pair. Both
                ' pairs are still joined above, because emplenaValors needs the one not shown.
                .UC420.CMBSel420.Text = .UC420.CMBSel420.Items(Int(vAcReLlaç / 16))
                Select Case Int(vAcReLlaç / 16)
                    Case Is = 0

                        .UC420.v4mA = vV4mA
                        .UC420.v20mA = vV20mA

                    Case Is = 1

                        .UC420.v4mA = vR4mA
                        .UC420.v20mA = vR20mA

                End Select
            End If

            ' First config byte: bit0 is the detection mode (clear means delayed), bits 1-2 the
            ' detection range, bit3 the reset mode, bits 4-5 the reset range, bit6 CMBAlR and bit7
            ' CMBStR. For &H4A: detection delayed, range item 1, reset not delayed, range item 0,
            ' CMBAlR item 1, CMBStR item 0.
            If NumReles(NodeActiu) > 0 Then
                Dec2Bin(vConfigR1_1)
                vDetRetardadaR1 = Not bit1 'Temporitza el relé 1
                vRepRetardadaR1 = Not bit8
                ' If both range bits are set, no line matches and the combo keeps its previous
                ' text.
                If Not bit2 And Not bit4 Then .UCTRL1.CMBGDet.Text = .UCTRL1.CMBGDet.Items(0)
                If bit2 = True And Not bit4 Then .UCTRL1.CMBGDet.Text = .UCTRL1.CMBGDet.Items(1)
                If Not bit2 And bit4 = True Then .UCTRL1.CMBGDet.Text = .UCTRL1.CMBGDet.Items(2)
                If Not bit16 And Not bit32 Then .UCTRL1.CMBGRep.Text = .UCTRL1.CMBGRep.Items(0)
                If bit16 = True And Not bit32 Then .UCTRL1.CMBGRep.Text = .UCTRL1.CMBGRep.Items(1)
                If Not bit16 And bit32 = True Then .UCTRL1.CMBGRep.Text = .UCTRL1.CMBGRep.Items(2)

                'Temps Reposició individual Relé 1
                If Not bit64 Then ' False
                    .UCMTRL1.UcStR.CMBAlR.Text = .UCMTRL1.UcStR.CMBAlR.Items(0)
                Else
                    .UCMTRL1.UcStR.CMBAlR.Text = .UCMTRL1.UcStR.CMBAlR.Items(1)
                End If
                'Selecció estat inicial Relé 1
                If Not bit128 Then ' False estat inicial relé 1
                    .UCMTRL1.UcStR.CMBStR.Text = .UCMTRL1.UcStR.CMBStR.Items(0)
                Else
                    .UCMTRL1.UcStR.CMBStR.Text = .UCMTRL1.UcStR.CMBStR.Items(1)
                End If

                ' The second config byte overwrites the same bitN flags. From here on, bit2, bit4
                ' and bit32 mean the MASC_ limit bits, so the first byte must be fully used before
                ' this call. A clear bit ticks the checkbox and enables its two text boxes.
                Dec2Bin(vConfigR1_2)
                vVMaxDetR1 = AgrupaHexValues(vVMaxDetR1_2, vVMaxDetR1_1)
                .UCMTRL1.UCParam1.vMaxDet = vVMaxDetR1
                vVMaxRepR1 = AgrupaHexValues(vVMaxRepR1_2, vVMaxRepR1_1)
                .UCMTRL1.UCParam1.vMaxRep = vVMaxRepR1
                If Not bit2 Then
                    .UCMTRL1.UCParam1.CBMax.Checked = True
                    .UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                    .UCMTRL1.UCParam1.TBMaxRep.Enabled = True
                Else
                    .UCMTRL1.UCParam1.CBMax.Checked = False
                    .UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                    .UCMTRL1.UCParam1.TBMaxRep.Enabled = False
                End If

                vVMinDetR1 = AgrupaHexValues(vVMinDetR1_2, vVMinDetR1_1)
                .UCMTRL1.UCParam1.vMinDet = vVMinDetR1
                vVMinRepR1 = AgrupaHexValues(vVMinRepR1_2, vVMinRepR1_1)
                .UCMTRL1.UCParam1.vMinRep = vVMinRepR1
                If Not bit4 Then
                    .UCMTRL1.UCParam1.CBMin.Checked = True
                    .UCMTRL1.UCParam1.TBMinDet.Enabled = True
                    .UCMTRL1.UCParam1.TBMinRep.Enabled = True
                Else
                    .UCMTRL1.UCParam1.CBMin.Checked = False
                    .UCMTRL1.UCParam1.TBMinDet.Enabled = False
                    .UCMTRL1.UCParam1.TBMinRep.Enabled = False
                End If

                vRMaxDetR1 = AgrupaHexValues(vRMaxDetR1_2, vRMaxDetR1_1)
                .UCMTRL1.UCParam2.vMaxDet = vRMaxDetR1
                vRMaxRepR1 = AgrupaHexValues(vRMaxRepR1_2, vRMaxRepR1_1)
                .UCMTRL1.UCParam2.vMaxRep = vRMaxRepR1
                If Not bit32 Then
                    .UCMTRL1.UCParam2.CBMax.Checked = True
                    .UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                    .UCMTRL1.UCParam2.TBMaxRep.Enabled = True
                Else
                    .UCMTRL1.UCParam2.CBMax.Checked = False
                    .UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                    .UCMTRL1.UCParam2.TBMaxRep.Enabled = False
                End If

                ' Runs after the checkboxes are set, because algunParamActiu reads them to decide
                ' the timing combo texts.
                TextesCaixesTempoRi(.UCTRL1.CMBMDet, .UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                AnalisiCaixesTDetRi(vDetRetardadaR1, .UCTRL1.CMBGDet, .UCTRL1.CMBMDet, .UCTRL1.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR1, .UCTRL1.CMBGRep, .UCTRL1.CMBMRep, .UCTRL1.TBTRep)
            End If

            ' Same decoding as relay 1, using the relay 2 byte block that follows it in Valors.
            If NumReles(NodeActiu) > 1 Then
                Dec2Bin(vConfigR2_1)
                vDetRetardadaR2 = Not bit1 'Temporitza el relé 2
                vRepRetardadaR2 = Not bit8
                If Not bit2 And Not bit4 Then .UCTRL2.CMBGDet.Text = .UCTRL2.CMBGDet.Items(0)
                If bit2 = True And Not bit4 Then .UCTRL2.CMBGDet.Text = .UCTRL2.CMBGDet.Items(1)
                If Not bit2 And bit4 = True Then .UCTRL2.CMBGDet.Text = .UCTRL2.CMBGDet.Items(2)
                If Not bit16 And Not bit32 Then .UCTRL2.CMBGRep.Text = .UCTRL2.CMBGRep.Items(0)
                If bit16 = True And Not bit32 Then .UCTRL2.CMBGRep.Text = .UCTRL2.CMBGRep.Items(1)
                If Not bit16 And bit32 = True Then .UCTRL2.CMBGRep.Text = .UCTRL2.CMBGRep.Items(2)

                'Temps Reposició individual Relé 2
                If Not bit64 Then  ' False
                    .UCMTRL2.UcStR.CMBAlR.Text = .UCMTRL2.UcStR.CMBAlR.Items(0)
                Else
                    .UCMTRL2.UcStR.CMBAlR.Text = .UCMTRL2.UcStR.CMBAlR.Items(1)
                End If
                'Selecció estat inicial Relé 2
                If Not bit128 Then  ' False estat inicial relé 2
                    .UCMTRL2.UcStR.CMBStR.Text = .UCMTRL2.UcStR.CMBStR.Items(0)
                Else
                    .UCMTRL2.UcStR.CMBStR.Text = .UCMTRL2.UcStR.CMBStR.Items(1)
                End If

                Dec2Bin(vConfigR2_2)
                vVMaxDetR2 = AgrupaHexValues(vVMaxDetR2_2, vVMaxDetR2_1)
                .UCMTRL2.UCParam1.vMaxDet = vVMaxDetR2
                vVMaxRepR2 = AgrupaHexValues(vVMaxRepR2_2, vVMaxRepR2_1)
                .UCMTRL2.UCParam1.vMaxRep = vVMaxRepR2
                If Not bit2 Then
                    .UCMTRL2.UCParam1.CBMax.Checked = True
                    .UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                    .UCMTRL2.UCParam1.TBMaxRep.Enabled = True
                Else
                    .UCMTRL2.UCParam1.CBMax.Checked = False
                    .UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                    .UCMTRL2.UCParam1.TBMaxRep.Enabled = False
                End If

                vVMinDetR2 = AgrupaHexValues(vVMinDetR2_2, vVMinDetR2_1)
                .UCMTRL2.UCParam1.vMinDet = vVMinDetR2
                vVMinRepR2 = AgrupaHexValues(vVMinRepR2_2, vVMinRepR2_1)
                .UCMTRL2.UCParam1.vMinRep = vVMinRepR2
                If Not bit4 Then
                    .UCMTRL2.UCParam1.CBMin.Checked = True
                    .UCMTRL2.UCParam1.TBMinDet.Enabled = True
                    .UCMTRL2.UCParam1.TBMinRep.Enabled = True
                Else
                    .UCMTRL2.UCParam1.CBMin.Checked = False
                    .UCMTRL2.UCParam1.TBMinDet.Enabled = False
                    .UCMTRL2.UCParam1.TBMinRep.Enabled = False
                End If

                vRMaxDetR2 = AgrupaHexValues(vRMaxDetR2_2, vRMaxDetR2_1)
                .UCMTRL2.UCParam2.vMaxDet = vRMaxDetR2
                vRMaxRepR2 = AgrupaHexValues(vRMaxRepR2_2, vRMaxRepR2_1)
                .UCMTRL2.UCParam2.vMaxRep = vRMaxRepR2
                If Not bit32 Then
                    .UCMTRL2.UCParam2.CBMax.Checked = True
                    .UCMTRL2.UCParam2.TBMaxDet.Enabled = True
                    .UCMTRL2.UCParam2.TBMaxRep.Enabled = True
                Else
                    .UCMTRL2.UCParam2.CBMax.Checked = False
                    .UCMTRL2.UCParam2.TBMaxDet.Enabled = False
                    .UCMTRL2.UCParam2.TBMaxRep.Enabled = False
                End If

                TextesCaixesTempoRi(.UCTRL2.CMBMDet, .UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                AnalisiCaixesTDetRi(vDetRetardadaR2, .UCTRL2.CMBGDet, .UCTRL2.CMBMDet, .UCTRL2.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR2, .UCTRL2.CMBGRep, .UCTRL2.CMBMRep, .UCTRL2.TBTRep)
            End If

            ' Same decoding for relay 3, the last block in Valors.
            If NumReles(NodeActiu) > 2 Then
                Dec2Bin(vConfigR3_1)

                vDetRetardadaR3 = Not bit1 'Temporitza el relé 3

                vRepRetardadaR3 = Not bit8
                If Not bit2 And Not bit4 Then .UCTRL3.CMBGDet.Text = .UCTRL3.CMBGDet.Items(0)
                If bit2 = True And Not bit4 Then .UCTRL3.CMBGDet.Text = .UCTRL3.CMBGDet.Items(1)
                If Not bit2 And bit4 = True Then .UCTRL3.CMBGDet.Text = .UCTRL3.CMBGDet.Items(2)
                If Not bit16 And Not bit32 Then .UCTRL3.CMBGRep.Text = .UCTRL3.CMBGRep.Items(0)
                If bit16 = True And Not bit32 Then .UCTRL3.CMBGRep.Text = .UCTRL3.CMBGRep.Items(1)
                If Not bit16 And bit32 = True Then .UCTRL3.CMBGRep.Text = .UCTRL3.CMBGRep.Items(2)

                'Temps Reposició individual Relé 3

                If Not bit64 Then  ' False
                    .UCMTRL3.UcStR.CMBAlR.Text = .UCMTRL3.UcStR.CMBAlR.Items(0)
                Else
                    .UCMTRL3.UcStR.CMBAlR.Text = .UCMTRL3.UcStR.CMBAlR.Items(1)
                End If

                'Selecció estat inicial Relé 3
                If Not bit128 Then  ' False estat inicial relé 3
                    .UCMTRL3.UcStR.CMBStR.Text = .UCMTRL3.UcStR.CMBStR.Items(0)
                Else
                    .UCMTRL3.UcStR.CMBStR.Text = .UCMTRL3.UcStR.CMBStR.Items(1)
                End If

                Dec2Bin(vConfigR3_2)
                vVMaxDetR3 = AgrupaHexValues(vVMaxDetR3_2, vVMaxDetR3_1)
                .UCMTRL3.UCParam1.vMaxDet = vVMaxDetR3
                vVMaxRepR3 = AgrupaHexValues(vVMaxRepR3_2, vVMaxRepR3_1)
                .UCMTRL3.UCParam1.vMaxRep = vVMaxRepR3


                If Not bit2 Then
                    .UCMTRL3.UCParam1.CBMax.Checked = True
                    .UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                    .UCMTRL3.UCParam1.TBMaxRep.Enabled = True
                Else
                    .UCMTRL3.UCParam1.CBMax.Checked = False
                    .UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                    .UCMTRL3.UCParam1.TBMaxRep.Enabled = False
                End If

                vVMinDetR3 = AgrupaHexValues(vVMinDetR3_2, vVMinDetR3_1)
                .UCMTRL3.UCParam1.vMinDet = vVMinDetR3
                vVMinRepR3 = AgrupaHexValues(vVMinRepR3_2, vVMinRepR3_1)
                .UCMTRL3.UCParam1.vMinRep = vVMinRepR3

                If Not bit4 Then
                    .UCMTRL3.UCParam1.CBMin.Checked = True
                    .UCMTRL3.UCParam1.TBMinDet.Enabled = True
                    .UCMTRL3.UCParam1.TBMinRep.Enabled = True
                Else
                    .UCMTRL3.UCParam1.CBMin.Checked = False
                    .UCMTRL3.UCParam1.TBMinDet.Enabled = False
                    .UCMTRL3.UCParam1.TBMinRep.Enabled = False
                End If

                vRMaxDetR3 = AgrupaHexValues(vRMaxDetR3_2, vRMaxDetR3_1)
                .UCMTRL3.UCParam2.vMaxDet = vRMaxDetR3

                vRMaxRepR3 = AgrupaHexValues(vRMaxRepR3_2, vRMaxRepR3_1)
                .UCMTRL3.UCParam2.vMaxRep = vRMaxRepR3
                If Not bit32 Then
                    .UCMTRL3.UCParam2.CBMax.Checked = True
                    .UCMTRL3.UCParam2.TBMaxDet.Enabled = True
                    .UCMTRL3.UCParam2.TBMaxRep.Enabled = True
                Else
                    .UCMTRL3.UCParam2.CBMax.Checked = False
                    .UCMTRL3.UCParam2.TBMaxDet.Enabled = False
                    .UCMTRL3.UCParam2.TBMaxRep.Enabled = False
                End If

                TextesCaixesTempoRi(.UCTRL3.CMBMDet, .UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                AnalisiCaixesTDetRi(vDetRetardadaR3, .UCTRL3.CMBGDet, .UCTRL3.CMBMDet, .UCTRL3.TBTDet)
                AnalisiCaixesTRepRi(vRepRetardadaR3, .UCTRL3.CMBGRep, .UCTRL3.CMBMRep, .UCTRL3.TBTRep)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Encodes the controls into a freshly sized Valors in the order AplicaValors reads it. It is
    ''' used before sending, before saving, and on entering edit mode to snapshot the values that a
    ''' cancel restores.
    ''' </summary>
    Public Sub emplenaValors()


        Dim lng As Integer

        ' ReDim discards the old contents, so every slot not written below reads as zero.
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))

        idxV = 1

        ' The history value takes the first slots, scaled with Param1's settings to match how
        ' AplicaValors hands it to UCHist.
        emplenaValorsTB(Me.UCHist.TBHist1.Text, Me.UCMTRL1.UCParam1)
        ' The selected parameter's pair is written from the edited text boxes and sets the flag.
        ' The other pair is rebuilt from the stored raw values, put back into display form, so it
        ' round-trips unchanged. Voltage data always comes before Param2 data.
        If es420(NodeActiu) = True Then
            If Me.UC420.CMBSel420.SelectedIndex = 0 Then
                emplenaValorsTB(Me.UC420.TB4mA.Text, Me.UCMTRL1.UCParam1)
                emplenaValorsTB(Me.UC420.TB20mA.Text, Me.UCMTRL1.UCParam1)
                vFlagLlC = &HE
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vV4mA, Me.UCMTRL1.UCParam1), Me.UCMTRL1.UCParam1)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vV20mA, Me.UCMTRL1.UCParam1), Me.UCMTRL1.UCParam1)
            End If
            If Me.UC420.CMBSel420.SelectedIndex = 1 Then
                emplenaValorsTB(Me.UC420.TB4mA.Text, Me.UCMTRL1.UCParam2)
                emplenaValorsTB(Me.UC420.TB20mA.Text, Me.UCMTRL1.UCParam2)
                vFlagLlC = &HD
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vR4mA, Me.UCMTRL1.UCParam2), Me.UCMTRL1.UCParam2)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vR20mA, Me.UCMTRL1.UCParam2), Me.UCMTRL1.UCParam2)
            End If
            Valors(idxV) = vFlagLlC
            idxV = idxV + 1
        End If

        ' Node number straight from the text box. This is the single byte AplicaValors reads into
        ' vNode.
        Valors(idxV) = Me.UCInfoGral.txtNode.Text
        idxV = idxV + 1

        ' Inverse of the decoding in AplicaValors: language | lock*4 | screen*8. Language 1, lock
        ' 1 and screen 5 give 45.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBBloqueig.SelectedIndex * 4
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBPantalla.SelectedIndex * 8
        idxV = idxV + 1

        ' Refresh index * 4, plus the 4-20 selector * 16 for 4-20 nodes only. Other nodes keep
        ' bits 4 and up at zero.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBRefresc.SelectedIndex * 4
        If es420(NodeActiu) = True Then Valors(idxV) = Valors(idxV) Or Me.UC420.CMBSel420.SelectedIndex * 16
        idxV = idxV + 1

        ' The timing text boxes are written before the config bytes, matching the two time pairs
        ' at the start of each relay block.
        If NumReles(NodeActiu) > 0 Then
            emplenaValorsTB_TMR(Me.UCTRL1, True)

            ' Detection mode in bit0, detection range * 2, reset mode * 8, reset range * 16,
            ' CMBAlR * 64 and CMBStR * 128. For example, indexes 0, 1, 1, 0, 1, 0 give 2 + 8 + 64
            ' = 74 (&H4A).
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBGRep.SelectedIndex * 16

            'Temps Reposició individual Relé 1
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64
            'Selecció estat inicial Relé 1
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL1.UcStR.CMBStR.SelectedIndex * 128
            idxV = idxV + 1

            Valors(idxV) = 0
            ' CInt(True) is -1 and CInt(False) is 0. Shifting left then right by 31 keeps -1 as -1
            ' and 0 as 0. Bit 0 is therefore set only when no limit checkbox of this relay is
            ' ticked.
            lng = CInt(algunParamActiu(1))
            lng = lng << 31
            lng = lng >> 31
            If lng = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            ' An unticked limit sets its mask bit, the reverse of the ticked-means-clear test in
            ' AplicaValors.
            If Not Me.UCMTRL1.UCParam1.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            If Not Me.UCMTRL1.UCParam1.CBMin.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            If Not Me.UCMTRL1.UCParam2.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_R
            idxV = idxV + 1

            ' Pair order must be max-detect, max-reset, min-detect, min-reset and then the Param2
            ' pair, as AplicaValors reads them.
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMaxRep.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinDet.Text, Me.UCMTRL1.UCParam1)
            emplenaValorsTB(Me.UCMTRL1.UCParam1.TBMinRep.Text, Me.UCMTRL1.UCParam1)

            emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxDet.Text, Me.UCMTRL1.UCParam2)
            emplenaValorsTB(Me.UCMTRL1.UCParam2.TBMaxRep.Text, Me.UCMTRL1.UCParam2)
        End If


        ' Relay 2 block, encoded like relay 1 directly after it.
        If NumReles(NodeActiu) > 1 Then

            emplenaValorsTB_TMR(Me.UCTRL2, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBGRep.SelectedIndex * 16

            'Temps Reposició individual Relé 2
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64
            'Selecció estat inicial Relé 2
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL2.UcStR.CMBStR.SelectedIndex * 128
            idxV = idxV + 1

            Valors(idxV) = 0
            lng = CInt(algunParamActiu(2))
            lng = lng << 31
            lng = lng >> 31
            If lng = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            If Not Me.UCMTRL2.UCParam1.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            If Not Me.UCMTRL2.UCParam1.CBMin.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            If Not Me.UCMTRL2.UCParam2.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_R
            idxV = idxV + 1

            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMaxRep.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinDet.Text, Me.UCMTRL2.UCParam1)
            emplenaValorsTB(Me.UCMTRL2.UCParam1.TBMinRep.Text, Me.UCMTRL2.UCParam1)

            emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxDet.Text, Me.UCMTRL2.UCParam2)
            emplenaValorsTB(Me.UCMTRL2.UCParam2.TBMaxRep.Text, Me.UCMTRL2.UCParam2)
        End If


        ' Relay 3 block, the last one in the buffer.
        If NumReles(NodeActiu) > 2 Then

            emplenaValorsTB_TMR(Me.UCTRL3, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBGRep.SelectedIndex * 16

            'Temps Reposició individual Relé 3
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64

            'Selecció estat inicial Relé 3
            Valors(idxV) = Valors(idxV) Or Me.UCMTRL3.UcStR.CMBStR.SelectedIndex * 128
            idxV = idxV + 1

            Valors(idxV) = 0
            lng = CInt(algunParamActiu(3))
            lng = lng << 31
            lng = lng >> 31
            If lng = 0 Then Valors(idxV) = Valors(idxV) Or &H1
            If Not Me.UCMTRL3.UCParam1.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_TENSIO
            If Not Me.UCMTRL3.UCParam1.CBMin.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MIN_TENSIO
            If Not Me.UCMTRL3.UCParam2.CBMax.Checked Then Valors(idxV) = Valors(idxV) Or MASC_MAX_R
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
    ''' Sets the local menus from the node's state code. State 6, set after failed device retries,
    ''' blocks saving, loading, editing and sending. State 4 blocks every device command.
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
        ' Sending to the device needs both a reachable state (not 4) and valid data (not 6).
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
    ''' Used while a device exchange runs so that no menu command can start another one.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the configuration from the device. With advice set, unsaved changes are offered for
    ''' saving first. Cancel, or a save that leaves fSalvat False, aborts before anything is read.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        Dim resultat1 As MsgBoxResult

        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                resultat1 = MsgBox(msg(115) & vbCrLf & vbCrLf & msg(116), MsgBoxStyle.YesNoCancel)
                If resultat1 = MsgBoxResult.Cancel Then Exit Sub
                If resultat1 = MsgBoxResult.Yes Then
                    saveSpecificFile(Me.FileName)
                    If fSalvat(NodeActiu) = False Then Exit Sub
                End If
            End If
        End If

        ' Input on the main form and local menus stays disabled until after the retry loop, and is
        ' restored on both outcomes.
        Me.Cursor = Cursors.WaitCursor
        Inici.fPrincipal.desHabilitaControlsEntrada(True)
        Me.deshabilitaMenuLocal()

        intents = 0
        ' Same retry pattern as log: code 0 ends the loop, codes 1-6 retry, and the shared intents
        ' counter caps it at 4.
        Do While intents < 4

            Select Case RecuperaDades(False)
                Case Is = 0
                    GoTo LogicaExit
                Case Is = 1
                Case Is = 2
                Case Is = 3
                Case Is = 4
                Case Is = 5
                Case Is = 6
            End Select
        Loop

LogicaExit:

        If intents < 4 Then
            ' On success the retrieved data is handed to NouFormulari with state 3 and the
            ' temporary model and version.
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            ' On failure the node is marked as state 6 and as saved, so closing it later does not
            ' prompt to save.
            Me.FileName = msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        Inici.fPrincipal.desHabilitaControlsEntrada(False)

        ' The toolbar and menus are refreshed last, after fPresent may have changed above.
        Call controlBarraEinesDev()
        controlMenusDev()
    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, encodes the controls and sends them with retries. On
    ''' success it reloads the controls from Valors.
    ''' </summary>
    Public Sub sendDadesToDevice()
        Dim resultat1 As MsgBoxResult
        Dim codiRetorn As Integer

        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        ' Style 4 is YesNo. Any answer other than Yes leaves the device and the form untouched.
        resultat1 = MsgBox(msg(121), 4)

        If resultat1 = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Inici.fPrincipal.desHabilitaControlsEntrada(True)
            deshabilitaMenuLocal()

            ' Valors is rebuilt from the controls right before sending, so the data sent is
            ' exactly what passed VerificaNewDades.
            emplenaValors()

            intents = 0
            ' The buffer length from extreuLongRAM is the same size emplenaValors used for ReDim,
            ' and it is passed to EnviaDades with TSVC_TX.
            codiRetorn = extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)
            Do While intents < 4

                Select Case CInt(EnviaDades(TSVC_TX, codiRetorn))
                    Case Is = 0
                        GoTo LogicaExit
                    Case Is = 1
                    Case Is = 2
                    Case Is = 3
                    Case Is = 4
                    Case Is = 5
                    Case Is = 6
                    Case Is = 7
                    Case Is = 8
                End Select
            Loop

LogicaExit:

            If intents < 4 Then
                ' Redisplays the controls from Valors, which normalises them to the encoded
                ' values. prenVersio False keeps the version text as it is.
                AplicaValors(False)
            Else
                Me.Cursor = Cursors.Default
                MsgBox(msg(102))
            End If
            Me.Cursor = Cursors.Default
            Inici.fPrincipal.desHabilitaControlsEntrada(False)
            Call controlMenusDev()
        End If
    End Sub

    ''' <summary>
    ''' Validates, encodes and writes through savefile. A Nothing path is passed on as is by the
    ''' Save As menu. Callers detect failure by fSalvat staying False, which happens on a validation
    ''' error or an empty return.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        emplenaValors()

        Dim retorn As String

        retorn = savefile(str)

        ' savefile returns the path actually written. That path becomes the form title and the
        ' tree node label.
        If retorn <> vbNullString Then
            fSalvat(NodeActiu) = True
            Me.FileName = retorn
            Call modTreeViewNode(Me.FileName, NodeActiu)
        End If
    End Sub

    ''' <summary>
    ''' Param1 of each relay is flagged as a min/max parameter and Param2 as max-only, before the
    ''' shared routine lays out the three relay tabs.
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

        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)
    End Sub

    ''' <summary>
    ''' Builds the form for the current node: user controls, language texts, language combo, range
    ''' limits, menu restrictions, and tab availability.
    ''' </summary>
    Public Sub LoadInstancia()
        UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(Me.UCInfoGral, Me.UCInterf, Me.UC420, True, Me.UCHist, False, Nothing)

        Call carregaTabMTreball()

        carregaTabTmpGral(Me.UCTRL1, Me.UCTRL2, Me.UCTRL3)
        UCHist.carregausercontrol()

        canviIdiomaFormulari("SVC", Idioma, NodeActiu)

        Call TextesCaixes()

        ' Replaces whatever the language routine put in the combo with a fixed list of four.
        ' AplicaValors relies on this, since vIdBlPant Mod 4 indexes it directly.
        UCInterf.CMBIdioma.Items.Clear()
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        selExtremsSegonsGama()
        ' The communication menu stays off in offline mode or when the form comes from a file
        ' load.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        ' The fourth model character decides whether ctrlOpAparellCec adjusts the form for this
        ' device, for either letter case.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If

        ' Outside edit mode the configuration tabs are read-only. The log tab is usable only for
        ' nodes in states 1-3.
        Dim isel As Integer
        For isel = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(isel).Name <> "TPLog" Then
                Me.TabControl.TabPages(isel).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(isel).Enabled = True
                Else
                    Me.TabControl.TabPages(isel).Enabled = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' fSalvat is cleared and the current controls are encoded into Valors. That snapshot is what
    ''' surtDeEdicio(False) decodes to undo the edits. Configuration tabs are enabled and the log
    ''' tab is disabled.
    ''' </summary>
    Public Sub entraEnEdicio()
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False

        emplenaValors()

        Dim isel As Integer
        For isel = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(isel).Name <> "TPLog" Then
                Me.TabControl.TabPages(isel).Enabled = True
            Else
                Me.TabControl.TabPages(isel).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Leaves edit mode. Accepting needs valid data, and a False return keeps the form in edit
    ''' mode. Cancelling restores the snapshot taken by entraEnEdicio.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        ' After restoring, the checks run again with their results ignored, so that each control's
        ' error display matches the restored values.
        If aceptat = False Then
            AplicaValors(False)
            Me.UCInfoGral.controlValParametre(1)
            If es420(NodeActiu) = True Then
                Select Case Me.UC420.CMBSel420.SelectedIndex
                    Case Is = 0
                        Me.UC420.controlValParametre(Me.UCMTRL1.UCParam1, 0)
                    Case Is = 1
                        Me.UC420.controlValParametre(Me.UCMTRL1.UCParam2, 0)
                End Select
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
            If VerificaNewDades() = False Then Return False
        End If
        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        ' The log tab is re-enabled only for states 1-3. Otherwise it stays as entraEnEdicio left
        ' it, disabled.
        Dim isel As Integer
        For isel = 0 To Me.TabControl.TabCount - 1
            If Me.TabControl.TabPages(isel).Name <> "TPLog" Then
                Me.TabControl.TabPages(isel).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    Me.TabControl.TabPages(isel).Enabled = True
                End If
            End If
        Next
        Return True
    End Function


    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        recuperarFitxer("SVC", Me.LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        saveSpecificFile(Me.FileName)
    End Sub

    ''' <summary>
    ''' Nothing is passed as the path, unlike plain Save, which reuses the current file name.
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
        ' Clearing the selection first makes the next line raise SelectedIndexChanged even if the
        ' log tab is already selected. The handler ignores the -1 step.
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = TPLog
    End Sub

    ''' <summary>
    ''' Edit mode is entered and left through the general routines, not directly through
    ''' entraEnEdicio and surtDeEdicio.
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
    ''' Checkboxes on the relay tabs can change while the timer tab is hidden, so the timing combos
    ''' are recalculated each time that tab is shown.
    ''' </summary>
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged

        ' Skips the -1 intermediate selection, when no tab is selected.
        If Me.TabControl.SelectedIndex = -1 Then Exit Sub

        tabControlChanges(Me.TabControl)

        ' Each relay uses its own stored delay flags and its current checkbox state, and only for
        ' relays the node has.
        If Me.TabControl.SelectedTab.Name = "TPTimer" Then
            If NumReles(NodeActiu) > 0 Then
                Call TextesCaixesTempoRi(Me.UCTRL1.CMBMDet, Me.UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
                Call AnalisiCaixesTDetRi(vDetRetardadaR1, Me.UCTRL1.CMBGDet, Me.UCTRL1.CMBMDet, Me.UCTRL1.TBTDet)
                Call AnalisiCaixesTRepRi(vRepRetardadaR1, Me.UCTRL1.CMBGRep, Me.UCTRL1.CMBMRep, Me.UCTRL1.TBTRep)
            End If

            If NumReles(NodeActiu) > 1 Then
                Call TextesCaixesTempoRi(Me.UCTRL2.CMBMDet, Me.UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
                Call AnalisiCaixesTDetRi(vDetRetardadaR2, Me.UCTRL2.CMBGDet, Me.UCTRL2.CMBMDet, Me.UCTRL2.TBTDet)
                Call AnalisiCaixesTRepRi(vRepRetardadaR2, Me.UCTRL2.CMBGRep, Me.UCTRL2.CMBMRep, Me.UCTRL2.TBTRep)
            End If

            If NumReles(NodeActiu) > 2 Then
                Call TextesCaixesTempoRi(Me.UCTRL3.CMBMDet, Me.UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                Call AnalisiCaixesTDetRi(vDetRetardadaR3, Me.UCTRL3.CMBGDet, Me.UCTRL3.CMBMDet, Me.UCTRL3.TBTDet)
                Call AnalisiCaixesTRepRi(vRepRetardadaR3, Me.UCTRL3.CMBGRep, Me.UCTRL3.CMBMRep, Me.UCTRL3.TBTRep)
            End If
        End If

    End Sub

End Class
