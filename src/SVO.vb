''' <summary>
''' Settings form for one SVO node (NodeActiu). NumReles(NodeActiu) decides how many of the three
''' relay blocks are read, written and checked. Relays above that count are left alone in every
''' method below.
''' </summary>
Public Class SVO

    ''' <summary>
    ''' Each setting is kept as the combined value plus the two raw bytes in the order they are read
    ''' from Valors.
    ''' </summary>
    Public vVFF4mA As String
    Private vVFF4mA_1 As Byte
    Private vVFF4mA_2 As Byte

    ''' <summary>
    ''' The VFF pair is read from Valors only when es420 is True for the node; otherwise it keeps
    ''' whatever an earlier AplicaValors call left. emplenaValors still re-encodes it through
    ''' AdaptaValorsVisualitzacio whenever the 4–20 mA selection is 3 or 4.
    ''' </summary>
    Public vVFF20mA As String
    Private vVFF20mA_1 As Byte
    Private vVFF20mA_2 As Byte

    ''' <summary>
    ''' The F pair belongs to 4–20 mA selection 4 and is encoded with UCParam2 scaling. In Valors it
    ''' comes after the DFF pair, so the declaration order here is not the byte order.
    ''' </summary>
    Public vF4mA As String
    Private vF4mA_1 As Byte
    Private vF4mA_2 As Byte

    Public vF20mA As String
    Private vF20mA_1 As Byte
    Private vF20mA_2 As Byte

    ''' <summary>
    ''' The DFF pair belongs to selection 3 and is encoded with UCParam3 scaling. It is read and
    ''' written between the VFF pair and the F pair.
    ''' </summary>
    Public vDFF4mA As String
    Private vDFF4mA_1 As Byte
    Private vDFF4mA_2 As Byte

    Public vDFF20mA As String
    Private vDFF20mA_1 As Byte
    Private vDFF20mA_2 As Byte


    ''' <summary>
    ''' Written as the last byte of the 4–20 mA block: 14, 13 or 11 depending on the selection in
    ''' emplenaValors. AplicaValors reads it back from the same position.
    ''' </summary>
    Private vFlagLlC As Byte

    ''' <summary>
    ''' Derived from bits 0 and 3 of the first configuration byte and reused whenever the timer tab
    ''' is shown.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    ''' <summary>
    ''' True when bit 3 of the first configuration byte is clear. With vDetRetardadaR1 it is passed
    ''' to TextesCaixesTempoRi and the AnalisiCaixes calls after decoding, and again on every visit
    ''' to TPTimer.
    ''' </summary>
    Public vRepRetardadaR1 As Boolean

    Public vTempDetecR1 As String
    ''' <summary>
    ''' AplicaValors reads these raw timing bytes but does not combine them in this class. On
    ''' writing, emplenaValorsTB_TMR is called at the position these pairs occupy.
    ''' </summary>
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte

    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte


    ''' <summary>
    ''' UCParam1 thresholds of relay 1. Valors holds them as max detection, max reset, min detection
    ''' and min reset pairs, in that order, and AplicaValors combines each pair before handing it to
    ''' UCMTRL1.UCParam1.
    ''' </summary>
    Private vVFFMaxDetR1 As String
    Private vVFFMaxDetR1_1 As Byte
    Private vVFFMaxDetR1_2 As Byte

    Private vVFFMaxRepR1 As String
    Private vVFFMaxRepR1_1 As Byte
    Private vVFFMaxRepR1_2 As Byte

    Private vVFFMinDetR1 As String
    Private vVFFMinDetR1_1 As Byte
    Private vVFFMinDetR1_2 As Byte

    Private vVFFMinRepR1 As String
    Private vVFFMinRepR1_1 As Byte
    Private vVFFMinRepR1_2 As Byte

    ''' <summary>
    ''' Although declared before the F pairs, the two DFF pairs come last in each relay block of
    ''' Valors and feed only UCParam3's max boxes.
    ''' </summary>
    Private vDFFDetR1 As String
    Private vDFFDetR1_1 As Byte
    Private vDFFDetR1_2 As Byte

    Private vDFFRepR1 As String
    Private vDFFRepR1_1 As Byte
    Private vDFFRepR1_2 As Byte

    ''' <summary>
    ''' Feed UCMTRL1.UCParam2. In Valors they follow the four UCParam1 pairs directly.
    ''' </summary>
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

    ''' <summary>
    ''' The relay 2 fields mirror relay 1. They are read, decoded and written only when NumReles for
    ''' the node is above 1.
    ''' </summary>
    Public vDetRetardadaR2 As Boolean
    Public vRepRetardadaR2 As Boolean

    Public vTempDetecR2 As String
    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte

    Public vTempReposR2 As String
    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte


    Private vVFFMaxDetR2 As String
    Private vVFFMaxDetR2_1 As Byte
    Private vVFFMaxDetR2_2 As Byte

    Private vVFFMaxRepR2 As String
    Private vVFFMaxRepR2_1 As Byte
    Private vVFFMaxRepR2_2 As Byte

    Private vVFFMinDetR2 As String
    Private vVFFMinDetR2_1 As Byte
    Private vVFFMinDetR2_2 As Byte

    Private vVFFMinRepR2 As String
    Private vVFFMinRepR2_1 As Byte
    Private vVFFMinRepR2_2 As Byte

    Private vDFFDetR2 As String
    Private vDFFDetR2_1 As Byte
    Private vDFFDetR2_2 As Byte

    Private vDFFRepR2 As String
    Private vDFFRepR2_1 As Byte
    Private vDFFRepR2_2 As Byte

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

    ''' <summary>
    ''' The relay 3 fields mirror relay 1 and are used only when NumReles is above 2.
    ''' </summary>
    Public vDetRetardadaR3 As Boolean
    Public vRepRetardadaR3 As Boolean

    Public vTempDetecR3 As String
    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte

    Public vTempReposR3 As String
    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte


    Private vVFFMaxDetR3 As String
    Private vVFFMaxDetR3_1 As Byte
    Private vVFFMaxDetR3_2 As Byte

    Private vVFFMaxRepR3 As String
    Private vVFFMaxRepR3_1 As Byte
    Private vVFFMaxRepR3_2 As Byte

    Private vVFFMinDetR3 As String
    Private vVFFMinDetR3_1 As Byte
    Private vVFFMinDetR3_2 As Byte

    Private vVFFMinRepR3 As String
    Private vVFFMinRepR3_1 As Byte
    Private vVFFMinRepR3_2 As Byte

    Private vDFFDetR3 As String
    Private vDFFDetR3_1 As Byte
    Private vDFFDetR3_2 As Byte

    Private vDFFRepR3 As String
    Private vDFFRepR3_1 As Byte
    Private vDFFRepR3_2 As Byte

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

    ''' <summary>
    ''' These masks use the same bit positions as the second configuration byte written by
    ''' emplenaValors. Each NOT_ constant is the Integer bitwise Not of its mask, for example Not 2
    ''' = -3, whose low byte is 11111101.
    ''' </summary>
    Public Const MASC_MAX_TENSIO_FF = 2                          '00000010
    Public Const NOT_MASC_MAX_TENSIO_FF = -3                     '11111101
    Public Const MASC_MIN_TENSIO_FF = 4                          '00000100
    Public Const NOT_MASC_MIN_TENSIO_FF = -5                     '11111011
    Public Const MASC_MAX_FREQ = 8                               '00001000
    Public Const NOT_MASC_MAX_FREQ = -9                          '11110111
    Public Const MASC_MIN_FREQ = 16                              '00010000
    Public Const NOT_MASC_MIN_FREQ = -17                         '11101111
    Public Const MASC_MAX_DESEQ_FF = 32                          '00100000
    Public Const NOT_MASC_MAX_DESEQ_FF = -33                     '11011111
    Public Const MASC_SEQ = 64                                   '01000000
    Public Const NOT_MASC_SEQ = -65                              '10111111
    ''' <summary>
    ''' Passed as the first argument of EnviaDades in sendDadesToDevice.
    ''' </summary>
    Public Const TSVO_TX = 500


    ''' <summary>
    ''' Backing field for FileName. A blank or all-space value makes the title show message 16
    ''' instead of a file name.
    ''' </summary>
    Private sFileName As String
    ''' <summary>
    ''' The form caption captured in SVO_Load. Every title the FileName setter builds starts with
    ''' it.
    ''' </summary>
    Private originalName As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Setting FileName always rewrites the window title as originalName, the node prefix and
    ''' either the file's base name or message 16. Callers therefore use it to refresh the caption,
    ''' as log and RecuperaDadesFromDevice do with message 18.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return sFileName
        End Get
        Set(ByVal Value As String)
            Dim nodeString As String
            Dim tmpString As String
            sFileName = Value
            ' Node index is shown 1-based and padded to two digits, for example NodeActiu 4 gives
            ' "05:".
            nodeString = NodeActiu + 1
            If NodeActiu + 1 < 10 Then nodeString = "0" & nodeString
            nodeString = nodeString & ":"
            ' Trim$ makes a name of only spaces count as blank.
            If Trim$(sFileName) = "" Then
                Me.Text = originalName & " - " + nodeString + Idiomes.msg(16)
            Else
                ' Keeps only the part after the last backslash and drops its last four characters,
                ' so the name is expected to end in a four-character extension. For example
                ' "C:\a\set1.abc" gives "set1".
                tmpString = Mid$(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' Backslashes are first turned into the platform separator so InStrRev finds the
                ' last folder break. The tail found on the previous line is used only for its
                ' length. In the example the tail "set1.abc" has length 8, so Mid$ keeps 8 - 4 = 4
                ' characters.
                tmpString = Mid$(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(tmpString) - 4)
                Me.Text = originalName & " - " + nodeString + tmpString
            End If

        End Set

    End Property


    ''' <summary>
    ''' True when any function of the given relay is enabled. UCParam3 has only a max check. Any
    ''' relay number other than 1–3 returns False.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim algunActiu As Boolean
        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMin.Checked = True Or UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL1.UCParam2.CBMin.Checked = True Or UCMTRL1.UCParam2.CBMax.Checked = True Then
                    algunActiu = True
                End If
                ' Only the max box is tested for UCParam3, in line with carregaTabMTreball, which
                ' sets its paramMxMn to False.
                If UCMTRL1.UCParam3.CBMax.Checked = True Then
                    algunActiu = True
                End If
                ' The CB option counts as a function too, so a relay with only CBAct checked is
                ' active. emplenaValors sets bit 0 of the second configuration byte only when this
                ' function returns False.
                If UCMTRL1.UCParamCB.CBAct.Checked = True Then
                    algunActiu = True
                End If
            Case 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL2.UCParam2.CBMin.Checked = True Or UCMTRL2.UCParam2.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL2.UCParam3.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL2.UCParamCB.CBAct.Checked = True Then
                    algunActiu = True
                End If
            Case 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL3.UCParam2.CBMin.Checked = True Or UCMTRL3.UCParam2.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL3.UCParam3.CBMax.Checked = True Then
                    algunActiu = True
                End If
                If UCMTRL3.UCParamCB.CBAct.Checked = True Then
                    algunActiu = True
                End If
        End Select
        Return algunActiu
    End Function

    Private Sub SVO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before FileName is set, because the setter builds the title from originalName.
        originalName = Me.Text
        ' A blank name gives the untitled caption: originalName, the node prefix and message 16.
        FileName = ""
        adaptaSizeScreenForm(Me, False)
        ' Fills the combo lists, scaling and model-specific display layout. Later code that
        ' indexes combo Items, such as AplicaValors, depends on the four language items added
        ' there.
        LoadInstancia()
        ' The page images come from fPrincipal's shared list and are assigned by index 0 to 3 in
        ' page order.
        TabControl.ImageList = fPrincipal.TPagImageList
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3
    End Sub

    ''' <summary>
    ''' Asks first about the unsaved log and then about the unsaved settings. Cancel at either
    ''' prompt keeps the form open.
    ''' </summary>
    Private Sub SVO_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim resposta As MsgBoxResult

        ' The log question comes first. Yes calls gravaLog and No just continues, and both go on
        ' to the settings question.
        If Not UCLog.saved Then
            resposta = MsgBox(Idiomes.msg(149) & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
            If resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf resposta = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' saveAllFiles 1 and 2 answer the settings question for every open form without prompting.
        If saveAllFiles = 1 Then
            resposta = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            resposta = MsgBoxResult.No
        Else
            ' When the settings are already saved no prompt is shown and resposta keeps its
            ' earlier value. The fSalvat test below stops that value from causing a save.
            If Not fSalvat(NodeActiu) Then
                resposta = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
            End If

            ' Reached only when saveAllFiles is neither 1 nor 2, so the global choice can never
            ' cancel a close.
            If resposta = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If fSalvat(NodeActiu) = False Then
            ' With No, the unsaved settings are dropped and the close goes on.
            If resposta = MsgBoxResult.Yes Then
                saveSpecificFile(Me.FileName)
                ' saveSpecificFile leaves fSalvat False when validation fails or savefile returns
                ' an empty name. The form then stays open instead of losing the edits.
                If fSalvat(NodeActiu) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Dim tmpNodeActiu As Integer

        ' NodeActiu is captured before remFormulari so that eraseTreeViewNode gets the value it
        ' had before that call.
        tmpNodeActiu = NodeActiu
        remFormulari()
        eraseTreeViewNode(tmpNodeActiu)

    End Sub

    ''' <summary>
    ''' Sets scaling and limits by range. Only UCParam1 depends on Gama, and a range not listed
    ''' leaves UCParam1 as it was. UCParam2 and UCParam3 get the same values for every range.
    ''' </summary>
    Public Sub selExtremsSegonsGama()

        Dim nGama As Integer
        ' CInt throws on text that is not numeric, so Gama must hold digits before this runs. Gama
        ' "400" selects Case 400.
        nGama = CInt(Gama(NodeActiu))
        Select Case nGama
            ' Each range writes identical values to all three relays, so the relays never differ
            ' in UCParam1 scaling or limits, only in their thresholds.
            Case 110
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 232
                UCMTRL1.UCParam1.vMax = 147
                UCMTRL1.UCParam1.vMin = 90

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 232
                UCMTRL2.UCParam1.vMax = 147
                UCMTRL2.UCParam1.vMin = 90

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 232
                UCMTRL3.UCParam1.vMax = 147
                UCMTRL3.UCParam1.vMin = 90

            Case 230
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 456
                UCMTRL1.UCParam1.vMax = 283
                UCMTRL1.UCParam1.vMin = 180

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 456
                UCMTRL2.UCParam1.vMax = 283
                UCMTRL2.UCParam1.vMin = 180

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 456
                UCMTRL3.UCParam1.vMax = 283
                UCMTRL3.UCParam1.vMin = 180

            Case 400
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 784
                UCMTRL1.UCParam1.vMax = 490
                UCMTRL1.UCParam1.vMin = 312

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 784
                UCMTRL2.UCParam1.vMax = 490
                UCMTRL2.UCParam1.vMin = 312

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 784
                UCMTRL3.UCParam1.vMax = 490
                UCMTRL3.UCParam1.vMin = 312
            Case 440
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 832
                UCMTRL1.UCParam1.vMax = 519
                UCMTRL1.UCParam1.vMin = 361

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 832
                UCMTRL2.UCParam1.vMax = 519
                UCMTRL2.UCParam1.vMin = 361

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 832
                UCMTRL3.UCParam1.vMax = 519
                UCMTRL3.UCParam1.vMin = 361

            Case 500
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 952
                UCMTRL1.UCParam1.vMax = 590
                UCMTRL1.UCParam1.vMin = 394

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 952
                UCMTRL2.UCParam1.vMax = 590
                UCMTRL2.UCParam1.vMin = 394

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 952
                UCMTRL3.UCParam1.vMax = 590
                UCMTRL3.UCParam1.vMin = 394
            Case 690
                UCMTRL1.UCParam1.nDec = 0
                UCMTRL1.UCParam1.cteIng = 1320
                UCMTRL1.UCParam1.vMax = 814
                UCMTRL1.UCParam1.vMin = 566

                UCMTRL2.UCParam1.nDec = 0
                UCMTRL2.UCParam1.cteIng = 1320
                UCMTRL2.UCParam1.vMax = 814
                UCMTRL2.UCParam1.vMin = 566

                UCMTRL3.UCParam1.nDec = 0
                UCMTRL3.UCParam1.cteIng = 1320
                UCMTRL3.UCParam1.vMax = 814
                UCMTRL3.UCParam1.vMin = 566
        End Select

        ' These are set after the Select, so they apply even when Gama matched no case. nDec is 1
        ' here for UCParam2 and UCParam3, against 0 for UCParam1 in every range.
        UCMTRL1.UCParam2.nDec = 1
        UCMTRL1.UCParam2.cteIng = 3200
        UCMTRL1.UCParam2.vMax = "700"
        UCMTRL1.UCParam2.vMin = "430"

        UCMTRL1.UCParam3.nDec = 1
        UCMTRL1.UCParam3.cteIng = 1000
        UCMTRL1.UCParam3.vMax = "1000"
        UCMTRL1.UCParam3.vMin = "0"


        UCMTRL2.UCParam2.nDec = 1
        UCMTRL2.UCParam2.cteIng = 3200
        UCMTRL2.UCParam2.vMax = "700"
        UCMTRL2.UCParam2.vMin = "430"


        UCMTRL2.UCParam3.nDec = 1
        UCMTRL2.UCParam3.cteIng = 1000
        UCMTRL2.UCParam3.vMax = "1000"
        UCMTRL2.UCParam3.vMin = "0"

        UCMTRL3.UCParam2.nDec = 1
        UCMTRL3.UCParam2.cteIng = 3200
        UCMTRL3.UCParam2.vMax = "700"
        UCMTRL3.UCParam2.vMin = "430"


        UCMTRL3.UCParam3.nDec = 1
        UCMTRL3.UCParam3.cteIng = 1000
        UCMTRL3.UCParam3.vMax = "1000"
        UCMTRL3.UCParam3.vMin = "0"

        ' The history boxes reuse relay 1's scaling.
        UCHist.cteIng1 = UCMTRL1.UCParam1.cteIng
        UCHist.nDec1 = UCMTRL1.UCParam1.nDec
        UCHist.cteIng2 = UCMTRL1.UCParam2.cteIng
        UCHist.nDec2 = UCMTRL1.UCParam2.nDec
        UCHist.cteIng3 = UCMTRL1.UCParam3.cteIng
        UCHist.nDec3 = UCMTRL1.UCParam3.nDec

    End Sub

    ''' <summary>
    ''' Polls the device through LogDades and fills UCDisplay from ValorsLog. On four failed tries
    ''' it marks the node as state 6 and switches polling off.
    ''' </summary>
    Public Sub log()
        ' LSB/MSB pairs for the three readings of each relay. They are filled only for model
        ' SVO93A301400 and displayed later only when that relay's flag byte is 2.
        Dim vH1LSB_R1V12 As Integer
        Dim vH1MSB_R1V12 As Integer
        Dim vH2LSB_R1V23 As Integer
        Dim vH2MSB_R1V23 As Integer
        Dim vH3LSB_R1V13 As Integer
        Dim vH3MSB_R1V13 As Integer

        Dim vH1LSB_R2V12 As Integer
        Dim vH1MSB_R2V12 As Integer
        Dim vH2LSB_R2V23 As Integer
        Dim vH2MSB_R2V23 As Integer
        Dim vH3LSB_R2V13 As Integer
        Dim vH3MSB_R2V13 As Integer

        Dim vH1LSB_R3V12 As Integer
        Dim vH1MSB_R3V12 As Integer
        Dim vH2LSB_R3V23 As Integer
        Dim vH2MSB_R3V23 As Integer
        Dim vH3LSB_R3V13 As Integer
        Dim vH3MSB_R3V13 As Integer

        Dim g_pos As Integer
        Dim ilog As Integer


        ' Reset on every call, so each poll gets its own set of tries.
        intents = 0

        ' Only a result of 0 ends the loop early; every other code retries. intents is not changed
        ' in this method, so the loop ends on a 0 result or when intents reaches 4 through the
        ' call.
        Do While intents < 4
            ' Cases 1 to 6 are empty, so those codes loop again exactly like any other non-zero
            ' code.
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
        ' ValorsLog from index 1 holds: five byte pairs (three with UCParam1 scaling, then
        ' UCParam3, then UCParam2); for SVO93A301400 nine more pairs, three per relay; the byte
        ' compared with 123; for SVO93A301400 three per-relay flag bytes; then the relay state
        ' byte. Example: the state byte is at 12 normally and at 11+18+1+3 = 33 for SVO93A301400.
        If intents < 4 Then
            g_pos = 1
            ' As in AplicaValors, the byte at the lower index is passed first to AgrupaHexValues.
            ' CByte throws if a ValorsLog entry lies outside 0 to 255.
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(g_pos)), CByte(ValorsLog(g_pos + 1))), UCMTRL1.UCParam1)
            g_pos = g_pos + 2
            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(g_pos)), CByte(ValorsLog(g_pos + 1))), UCMTRL1.UCParam1)
            g_pos = g_pos + 2
            UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(g_pos)), CByte(ValorsLog(g_pos + 1))), UCMTRL1.UCParam1)
            g_pos = g_pos + 2
            ' The fourth pair uses UCParam3 and the fifth UCParam2. This is the same quantity
            ' mapping as 4–20 mA selections 3 and 4.
            UCDisplay.TBVal04.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(g_pos)), CByte(ValorsLog(g_pos + 1))), UCMTRL1.UCParam3)
            g_pos = g_pos + 2
            UCDisplay.TBVal05.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(CByte(ValorsLog(g_pos)), CByte(ValorsLog(g_pos + 1))), UCMTRL1.UCParam2)

            ' g_pos is now 1 + 5 × 2 = 11, the first byte after the five pairs.
            g_pos = g_pos + 2

            ' The nine pairs are held in locals because the flag bytes that decide whether to show
            ' them come later in ValorsLog. The model test here must stay the same as the one
            ' further down, or g_pos goes out of step.
            If Model(NodeActiu) = "SVO93A301400" Then
                vH1LSB_R1V12 = ValorsLog(g_pos)
                vH1MSB_R1V12 = ValorsLog(g_pos + 1)

                g_pos = g_pos + 2
                vH2LSB_R1V23 = ValorsLog(g_pos)
                vH2MSB_R1V23 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH3LSB_R1V13 = ValorsLog(g_pos)
                vH3MSB_R1V13 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH1LSB_R2V12 = ValorsLog(g_pos)
                vH1MSB_R2V12 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH2LSB_R2V23 = ValorsLog(g_pos)
                vH2MSB_R2V23 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH3LSB_R2V13 = ValorsLog(g_pos)
                vH3MSB_R2V13 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH1LSB_R3V12 = ValorsLog(g_pos)
                vH1MSB_R3V12 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2
                vH2LSB_R3V23 = ValorsLog(g_pos)
                vH2MSB_R3V23 = ValorsLog(g_pos + 1)
                g_pos = g_pos + 2

                vH3LSB_R3V13 = ValorsLog(g_pos)
                vH3MSB_R3V13 = ValorsLog(g_pos + 1)
                ' After the nine pairs g_pos is 11 + 18 = 29, the byte compared with 123.
                g_pos = g_pos + 2
            End If

            ' Only an exact 123 shows "123". Every other byte value, including 0, shows "132".
            If ValorsLog(g_pos) = 123 Then
                UCDisplay.TBVal06.Text = "123"
            Else
                UCDisplay.TBVal06.Text = "132"
            End If

            g_pos = g_pos + 1

            If Model(NodeActiu) = "SVO93A301400" Then

                ilog = ValorsLog(g_pos)
                ' A relay's three readings are shown only when its flag byte is 2. Otherwise those
                ' boxes keep their previous text. All nine readings use relay 1's UCParam1
                ' scaling.
                If ilog = 2 Then
                    UCDisplay.TBRL1V12.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH1LSB_R1V12, vH1MSB_R1V12), UCMTRL1.UCParam1)
                    UCDisplay.TBRL1V23.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH2LSB_R1V23, vH2MSB_R1V23), UCMTRL1.UCParam1)
                    UCDisplay.TBRL1V13.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH3LSB_R1V13, vH3MSB_R1V13), UCMTRL1.UCParam1)
                End If

                g_pos = g_pos + 1

                ilog = ValorsLog(g_pos)
                If ilog = 2 Then
                    UCDisplay.TBRL2V12.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH1LSB_R2V12, vH1MSB_R2V12), UCMTRL1.UCParam1)
                    UCDisplay.TBRL2V23.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH2LSB_R2V23, vH2MSB_R2V23), UCMTRL1.UCParam1)
                    UCDisplay.TBRL2V13.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH3LSB_R2V13, vH3MSB_R2V13), UCMTRL1.UCParam1)
                End If

                g_pos = g_pos + 1

                ilog = ValorsLog(g_pos)
                If ilog = 2 Then
                    UCDisplay.TBRL3V12.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH1LSB_R3V12, vH1MSB_R3V12), UCMTRL1.UCParam1)
                    UCDisplay.TBRL3V23.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH2LSB_R3V23, vH2MSB_R3V23), UCMTRL1.UCParam1)
                    UCDisplay.TBRL3V13.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(vH3LSB_R3V13, vH3MSB_R3V13), UCMTRL1.UCParam1)
                End If
                g_pos = g_pos + 1
            End If
            ' Bits with values 8, 16 and 32 of the state byte drive the three relay indicators.
            Dec2Bin(ValorsLog(g_pos))

            ' bit8, bit16 and bit32 are shared flags that Dec2Bin has just set from the state
            ' byte. They are read at once, before any other Dec2Bin call replaces them.
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32

            ' State 6 marks a failed earlier read. A successful poll moves the node to state 3,
            ' clears the file name and marks the settings as unsaved.
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' On failure polling is switched off and its button image reset, so the error message
            ' is shown once and polling is not resumed.
            FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(Idiomes.msg(102))
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0
        End If

        ' Reset on both paths. The failure path already reset the cursor before its message box so
        ' the box is not shown under a wait cursor.
        Me.Cursor = System.Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Close raises the Closing event, so SVO_Closing's save prompts, form removal and tree node
    ''' removal all run from here too.
    ''' </summary>
    Public Sub tanca()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every check runs even after one fails, so each control gets validated. The result is False
    ''' if any check failed.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        Dim NewDadesOK As Boolean = True
        Dim NewParametreOK As Boolean = True

        ' Cleared before the checks run, so it reflects only this validation pass.
        StrDescrErrors = ""

        ' NewParametreOK is reused for each check, while NewDadesOK only ever moves from True to
        ' False. One failure anywhere therefore makes the result False.
        NewParametreOK = UCInfoGral.controlValParametre(1)
        If NewParametreOK = False Then
            NewDadesOK = False
        End If

        If es420(NodeActiu) = True Then
            ' The selection chooses which scaling the typed 4 and 20 mA texts are checked against,
            ' the same mapping emplenaValors uses to encode them. An index outside 0 to 4 runs no
            ' check and leaves NewParametreOK from the UCInfoGral check, which has already been
            ' counted.
            Select Case UC420.CMBSel420.SelectedIndex
                Case 0, 1, 2
                    NewParametreOK = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case 3
                    NewParametreOK = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
                Case 4
                    NewParametreOK = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
            End Select
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
        End If

        ' Relay blocks are checked only up to NumReles, matching the blocks that emplenaValors
        ' writes and AplicaValors reads.
        If NumReles(NodeActiu) > 0 Then
            NewParametreOK = UCMTRL1.controlValParametre()
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
            'control Temporitzacions
            NewParametreOK = UCTRL1.controlValParametre(0)
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
        End If

        If NumReles(NodeActiu) > 1 Then
            NewParametreOK = UCMTRL2.controlValParametre()
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
            'control Temporitzacions
            NewParametreOK = UCTRL2.controlValParametre(0)
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
        End If

        If NumReles(NodeActiu) > 2 Then
            NewParametreOK = UCMTRL3.controlValParametre()
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
            'control Temporitzacions
            NewParametreOK = UCTRL3.controlValParametre(0)
            If NewParametreOK = False Then
                NewDadesOK = False
            End If
        End If
        Return NewDadesOK

    End Function

    ''' <summary>
    ''' Calls each sub-control's TextesCaixes in turn, whatever NumReles is for the node.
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
    ''' Decodes the shared Valors buffer into this form's fields and controls. prenVersio True also
    ''' copies the stored version into txtVersio; sendDadesToDevice and surtDeEdicio pass False so
    ''' the version box is left as it is.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)

        LblModel.Text = Model(NodeActiu)
        If prenVersio = True Then
            UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Gama is everything from character 9 on. For "SVO93A301400" that is "400", which
        ' selExtremsSegonsGama then reads through CInt.
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)

        ' Valors is read from index 1 in exactly the order emplenaValors writes it. The order is:
        ' three history pairs, then the 4–20 mA block (only when es420), node, display byte,
        ' refresh/selection byte, and then for each relay the timing pairs, two configuration
        ' bytes and the threshold pairs. Any field added or moved must change both methods
        ' together, or every later byte lands in the wrong variable.
        idxV = 1

        ' Every pair is read suffix _2 first and then _1, and AgrupaHexValues always receives the
        ' bytes in that same order.
        vHistMaxVFF_2 = Valors(idxV)
        ' idxV is a shared index. After this method it points one past the last byte read.
        idxV = idxV + 1
        vHistMaxVFF_1 = Valors(idxV)
        idxV = idxV + 1

        vHistMaxF_2 = Valors(idxV)
        idxV = idxV + 1
        vHistMaxF_1 = Valors(idxV)
        idxV = idxV + 1

        vHistMaxDFF_2 = Valors(idxV)
        idxV = idxV + 1
        vHistMaxDFF_1 = Valors(idxV)
        idxV = idxV + 1

        ' When es420 is False, no 4–20 mA bytes exist in Valors and the node byte directly follows
        ' the three history pairs, at index 7.
        If es420(NodeActiu) = True Then

            vVFF4mA_2 = Valors(idxV)
            idxV = idxV + 1

            vVFF4mA_1 = Valors(idxV)
            idxV = idxV + 1

            ' Each 4–20 mA pair is combined right away, unlike the relay pairs, which are combined
            ' only after their configuration bytes are decoded.
            vVFF4mA = AgrupaHexValues(vVFF4mA_2, vVFF4mA_1)

            vVFF20mA_2 = Valors(idxV)
            idxV = idxV + 1

            vVFF20mA_1 = Valors(idxV)
            idxV = idxV + 1

            vVFF20mA = AgrupaHexValues(vVFF20mA_2, vVFF20mA_1)

            vDFF4mA_2 = Valors(idxV)
            idxV = idxV + 1

            vDFF4mA_1 = Valors(idxV)
            idxV = idxV + 1

            vDFF4mA = AgrupaHexValues(vDFF4mA_2, vDFF4mA_1)

            vDFF20mA_2 = Valors(idxV)
            idxV = idxV + 1

            vDFF20mA_1 = Valors(idxV)
            idxV = idxV + 1

            vDFF20mA = AgrupaHexValues(vDFF20mA_2, vDFF20mA_1)

            vF4mA_2 = Valors(idxV)
            idxV = idxV + 1

            vF4mA_1 = Valors(idxV)
            idxV = idxV + 1

            vF4mA = AgrupaHexValues(vF4mA_2, vF4mA_1)

            vF20mA_2 = Valors(idxV)
            idxV = idxV + 1

            vF20mA_1 = Valors(idxV)
            idxV = idxV + 1

            vF20mA = AgrupaHexValues(vF20mA_2, vF20mA_1)

            ' The flag closes a 13-byte block: six pairs plus this byte.
            vFlagLlC = Valors(idxV)
            idxV = idxV + 1
        End If

        ' Without the 4–20 mA block this is Valors(7); with it, it is Valors(7 + 13) = Valors(20).
        vNode = Valors(idxV)
        idxV = idxV + 1
        nNode(NodeActiu) = vNode

        ' The display byte and the refresh/selection byte are only stored here. They are decoded
        ' after all relay bytes have been read.
        vIdBlPant = Valors(idxV)
        idxV = idxV + 1
        vAcReLlaç = Valors(idxV)
        idxV = idxV + 1

        ' Each relay block is 26 bytes: two timing pairs, two configuration bytes and ten
        ' threshold pairs.
        If NumReles(NodeActiu) > 0 Then

            vTempDetecR1_2 = Valors(idxV)
            idxV = idxV + 1

            vTempDetecR1_1 = Valors(idxV)
            idxV = idxV + 1

            vTempReposR1_2 = Valors(idxV)
            idxV = idxV + 1

            vTempReposR1_1 = Valors(idxV)
            idxV = idxV + 1

            ' Here _1 comes first: vConfigR1_1 is the combo byte and vConfigR1_2 the enable-flag
            ' byte, in the order emplenaValors writes them.
            vConfigR1_1 = Valors(idxV)
            idxV = idxV + 1

            vConfigR1_2 = Valors(idxV)
            idxV = idxV + 1

            ' Threshold order: UCParam1 max detection/reset and min detection/reset, then the same
            ' four for UCParam2, then UCParam3's two. This is the order of the emplenaValorsTB
            ' calls in emplenaValors.
            vVFFMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR1_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR1_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR1_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR1_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR1_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR1_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR1_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR1_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR1_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        ' Relay 2 starts right after relay 1's 26 bytes. Without the 4–20 mA block, relay 1
        ' occupies 10 to 35 and relay 2 starts at 36.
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

            vVFFMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR2_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR2_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR2_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR2_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR2_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR2_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR2_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR2_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR2_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        ' In that same layout relay 3 starts at 36 + 26 = 62.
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

            vVFFMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR3_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR3_2 = Valors(idxV)
            idxV = idxV + 1

            vVFFMinRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1

            vFMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR3_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR3_2 = Valors(idxV)
            idxV = idxV + 1

            vFMinRepR3_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR3_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFDetR3_1 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR3_2 = Valors(idxV)
            idxV = idxV + 1

            vDFFRepR3_1 = Valors(idxV)
            idxV = idxV + 1
        End If

        UCInfoGral.txtNode.Text = vNode
        ' Locked by default; the model test below is the only place that unlocks it.
        UCInfoGral.txtNode.Enabled = False

        ' Example: in "SVO93A301400" character 6 is "3", so the node field stays locked.
        If Model(NodeActiu).Substring(6, 1) = 8 Then
            ' The one-character text is compared with the number 8, so VB converts it to a number.
            ' A non-digit character there throws, and the model must have at least seven
            ' characters for Substring(6, 1).
            UCInfoGral.txtNode.Enabled = True
        End If

        ' Clears any earlier selection before the decoded item's text is assigned.
        UCInterf.CMBIdioma.SelectedIndex = -1
        ' Display byte: bits 0–1 language, bit 2 lock, bits 3–6 screen, bit 7 set when CBInf7 is
        ' unchecked. Example: 158 = 128+24+4+2 gives language 2, lock 1, screen 3 and CBInf7
        ' unchecked. Mod 4 relies on CMBIdioma holding the four items that LoadInstancia adds.
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)
        ' (vIdBlPant And 4) / 4 is 0 or 1. The division gives a Double, which VB converts when
        ' indexing Items.
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items((vIdBlPant And 4) / 4)
        ' And 120 keeps bits 3 to 6, so the screen index can run from 0 to 15. For 158, 158 And
        ' 120 = 24 and 24 / 8 = 3.
        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items(Int((vIdBlPant And 120) / 8))
        ' Second byte: bits 2–3 hold the refresh index and bits 4 and up hold the 4–20 mA
        ' selection. Example: for 56, 56 And 12 = 8 gives refresh 2, and Int(56/16) = 3 gives
        ' selection 3.
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items(Int((vAcReLlaç And 12) / 4))

        UCInfoGral.TxtBDescripcio.Text = MissatgeDescriptiu()


        Dim version As String
        ' States 1–3 take the version reported by the device. Any other state takes the version
        ' stored with the settings.
        Select Case fPresent(NodeActiu)
            Case 1, 2, 3
                version = Trim(versioDevice(NodeActiu))
            Case Else
                version = Trim(Versio(NodeActiu))
        End Select

        ' Only the first three characters are compared, and they are compared as strings, not as
        ' numbers.
        If version.Substring(0, 3) >= vLimitFW_SVO(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
            ' Substring(0, 3) in the test above throws when the version text has fewer than three
            ' characters. Because the comparison is by character, "10x" sorts below "9xx".
            UCInfoGral.CBInf7.Visible = True
            ' Bit 7 set means unchecked. emplenaValors adds 128 only when the box is unchecked, so
            ' the state survives a write and read.
            If (vIdBlPant And 128) Then
                UCInfoGral.CBInf7.Checked = False
            Else
                UCInfoGral.CBInf7.Checked = True
            End If
        Else
            ' Below the firmware limit the box is hidden and forced to checked, so emplenaValors
            ' never sets bit 7 of the display byte for those versions.
            UCInfoGral.CBInf7.Checked = True
            UCInfoGral.CBInf7.Visible = False
        End If

        ' The history bytes read at the start of the method are combined only here and passed
        ' straight to UCHist.
        vHistMaxVFF = AgrupaHexValues(vHistMaxVFF_2, vHistMaxVFF_1)
        UCHist.vHist1 = vHistMaxVFF

        vHistMaxF = AgrupaHexValues(vHistMaxF_2, vHistMaxF_1)
        UCHist.vHist2 = vHistMaxF

        vHistMaxDFF = AgrupaHexValues(vHistMaxDFF_2, vHistMaxDFF_1)
        UCHist.vHist3 = vHistMaxDFF

        If es420(NodeActiu) = True Then

            ' Selections 0–2 show the vVFF pair, 3 the vDFF pair and 4 the vF pair.
            ' VerificaNewDades and emplenaValors use the same mapping to UCParam1, UCParam3 and
            ' UCParam2.
            UC420.CMBSel420.Text = UC420.CMBSel420.Items(Int(vAcReLlaç / 16))

            ' An index above 4 matches no case and UC420 keeps its previous values. The Items
            ' lookup on the line above would already throw for an index beyond the item count.
            Select Case Int(vAcReLlaç / 16)
                Case 0, 1, 2
                    UC420.v4mA = vVFF4mA
                    UC420.v20mA = vVFF20mA

                Case 3
                    UC420.v4mA = vDFF4mA
                    UC420.v20mA = vDFF20mA

                Case 4
                    UC420.v4mA = vF4mA
                    UC420.v20mA = vF20mA

            End Select
        End If


        ' *****  Tempos  ******************************************************************************
        If NumReles(NodeActiu) > 0 Then

            ' First configuration byte. emplenaValors writes it as the CMBMDet index (bit 0),
            ' CMBGDet index ×2 (bits 1–2), CMBMRep index ×8 (bit 3), CMBGRep index ×16 (bits 4–5),
            ' CMBAlR ×64 and CMBStR ×128. A clear bit 0 or bit 3 means detection or reset is
            ' delayed. Example: MDet 0, GDet 1, MRep 1, GRep 2, AlR 0, StR 1 gives 0+2+8+32+0+128
            ' = 170, which decodes back to the same selections.
            Dec2Bin(vConfigR1_1)
            ' bit1 to bit128 are shared flags that Dec2Bin sets for bits 0 to 7. With 170, bit1 is
            ' clear and bit8 is set, so detection counts as delayed and reset does not.
            vDetRetardadaR1 = (bit1 = False)
            vRepRetardadaR1 = (bit8 = False)

            ' If bits 1–2 hold 3, none of the three tests matches and CMBGDet keeps its previous
            ' text. The same happens for bits 4–5 and CMBGRep.
            If bit2 = False And bit4 = False Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(0)
            End If
            If bit2 = True And bit4 = False Then
                ' With 170, bit2 is set and bit4 is clear, so CMBGDet gets item 1.
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(2)
            End If
            ' With 170, bit16 is clear and bit32 is set, so CMBGRep gets item 2.
            If bit16 = False And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(2)
            End If

            ' bit64 holds the CMBAlR index. With 170 it is clear, so item 0 is chosen.
            If bit64 = False Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(1)
            End If

            ' With 170, bit128 is set, so CMBStR gets item 1.
            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(0)
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(1)
            End If

            ' From here to the end of this relay block, every bitN test reads the second
            ' configuration byte, not vConfigR1_1, because Dec2Bin has just been called again. In
            ' this byte a set bit means the function is off: 2 UCParam1 max, 4 UCParam1 min, 8
            ' UCParam2 max, 16 UCParam2 min, 32 UCParam3 max, 64 UCParamCB.
            Dec2Bin(vConfigR1_2)

            ' The bit is inverted: clear means enabled, so a second byte of 0 turns every function
            ' of the relay on.
            If bit64 = False Then
                UCMTRL1.UCParamCB.CBAct.Checked = True
            Else
                UCMTRL1.UCParamCB.CBAct.Checked = False

            End If

            ' The detection and reset values are handed to the control even when the function is
            ' off. Only the Checked and Enabled states depend on the bit.
            vVFFMaxDetR1 = AgrupaHexValues(vVFFMaxDetR1_2, vVFFMaxDetR1_1)
            UCMTRL1.UCParam1.vMaxDet = vVFFMaxDetR1

            vVFFMaxRepR1 = AgrupaHexValues(vVFFMaxRepR1_2, vVFFMaxRepR1_1)
            UCMTRL1.UCParam1.vMaxRep = vVFFMaxRepR1

            ' Example: a second byte of 6 sets bits 2 and 4, so UCParam1 max and min are turned
            ' off while UCParam2, UCParam3 and CB stay on.
            If bit2 = False Then
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If

            vVFFMinDetR1 = AgrupaHexValues(vVFFMinDetR1_2, vVFFMinDetR1_1)
            UCMTRL1.UCParam1.vMinDet = vVFFMinDetR1

            vVFFMinRepR1 = AgrupaHexValues(vVFFMinRepR1_2, vVFFMinRepR1_1)
            UCMTRL1.UCParam1.vMinRep = vVFFMinRepR1

            If bit4 = False Then
                UCMTRL1.UCParam1.CBMin.Checked = True
                UCMTRL1.UCParam1.TBMinDet.Enabled = True
                UCMTRL1.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMin.Checked = False
                UCMTRL1.UCParam1.TBMinDet.Enabled = False
                UCMTRL1.UCParam1.TBMinRep.Enabled = False
            End If

            vFMaxDetR1 = AgrupaHexValues(vFMaxDetR1_2, vFMaxDetR1_1)
            UCMTRL1.UCParam2.vMaxDet = vFMaxDetR1

            vFMaxRepR1 = AgrupaHexValues(vFMaxRepR1_2, vFMaxRepR1_1)
            UCMTRL1.UCParam2.vMaxRep = vFMaxRepR1

            ' bit8 here is UCParam2 max, not the reset-delay flag of the first byte, because
            ' Dec2Bin now holds the second byte.
            If bit8 = False Then
                UCMTRL1.UCParam2.CBMax.Checked = True
                UCMTRL1.UCParam2.TBMaxDet.Enabled = True
                UCMTRL1.UCParam2.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam2.CBMax.Checked = False
                UCMTRL1.UCParam2.TBMaxDet.Enabled = False
                UCMTRL1.UCParam2.TBMaxRep.Enabled = False
            End If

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

            ' UCParam3 has only max boxes, so both DFF pairs go to vMaxDet and vMaxRep.
            vDFFDetR1 = AgrupaHexValues(vDFFDetR1_2, vDFFDetR1_1)
            UCMTRL1.UCParam3.vMaxDet = vDFFDetR1

            vDFFRepR1 = AgrupaHexValues(vDFFRepR1_2, vDFFRepR1_1)
            UCMTRL1.UCParam3.vMaxRep = vDFFRepR1

            If bit32 = False Then
                UCMTRL1.UCParam3.CBMax.Checked = True
                UCMTRL1.UCParam3.TBMaxDet.Enabled = True
                UCMTRL1.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam3.CBMax.Checked = False
                UCMTRL1.UCParam3.TBMaxDet.Enabled = False
                UCMTRL1.UCParam3.TBMaxRep.Enabled = False
            End If

            ' These calls must stay after all of this relay's check boxes are set, because
            ' algunParamActiu reads those boxes.
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            ' The same three calls run again in TabControl_SelectedIndexChanged each time TPTimer
            ' is shown, using the delay flags stored above.
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
            ' ***********************************************************************************
        End If

        ' Relay 2 is decoded exactly like relay 1, but into the R2 fields, UCTRL2 and UCMTRL2.
        If NumReles(NodeActiu) > 1 Then

            ' Dec2Bin overwrites the shared bits, so relay 1's flags are no longer held in them
            ' from here on.
            Dec2Bin(vConfigR2_1)
            vDetRetardadaR2 = (bit1 = False)
            vRepRetardadaR2 = (bit8 = False)

            If bit2 = False And bit4 = False Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items(2)
            End If
            If bit16 = False And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items(2)
            End If

            If bit64 = False Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items(1)
            End If

            If bit128 = False Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(0)
            Else
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR2_2)

            If bit64 = False Then
                UCMTRL2.UCParamCB.CBAct.Checked = True
            Else
                UCMTRL2.UCParamCB.CBAct.Checked = False
            End If

            vVFFMaxDetR2 = AgrupaHexValues(vVFFMaxDetR2_2, vVFFMaxDetR2_1)
            UCMTRL2.UCParam1.vMaxDet = vVFFMaxDetR2

            vVFFMaxRepR2 = AgrupaHexValues(vVFFMaxRepR2_2, vVFFMaxRepR2_1)
            UCMTRL2.UCParam1.vMaxRep = vVFFMaxRepR2

            If bit2 = False Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            vVFFMinDetR2 = AgrupaHexValues(vVFFMinDetR2_2, vVFFMinDetR2_1)
            UCMTRL2.UCParam1.vMinDet = vVFFMinDetR2

            vVFFMinRepR2 = AgrupaHexValues(vVFFMinRepR2_2, vVFFMinRepR2_1)
            UCMTRL2.UCParam1.vMinRep = vVFFMinRepR2

            If bit4 = False Then
                UCMTRL2.UCParam1.CBMin.Checked = True
                UCMTRL2.UCParam1.TBMinDet.Enabled = True
                UCMTRL2.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMin.Checked = False
                UCMTRL2.UCParam1.TBMinDet.Enabled = False
                UCMTRL2.UCParam1.TBMinRep.Enabled = False
            End If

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

            vDFFDetR2 = AgrupaHexValues(vDFFDetR2_2, vDFFDetR2_1)
            UCMTRL2.UCParam3.vMaxDet = vDFFDetR2

            vDFFRepR2 = AgrupaHexValues(vDFFRepR2_2, vDFFRepR2_1)
            UCMTRL2.UCParam3.vMaxRep = vDFFRepR2

            If bit32 = False Then
                UCMTRL2.UCParam3.CBMax.Checked = True
                UCMTRL2.UCParam3.TBMaxDet.Enabled = True
                UCMTRL2.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam3.CBMax.Checked = False
                UCMTRL2.UCParam3.TBMaxDet.Enabled = False
                UCMTRL2.UCParam3.TBMaxRep.Enabled = False
            End If

            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
            ' ***********************************************************************************
        End If

        ' Relay 3 repeats the same decoding into the R3 fields, UCTRL3 and UCMTRL3.
        If NumReles(NodeActiu) > 2 Then

            Dec2Bin(vConfigR3_1)
            vDetRetardadaR3 = (bit1 = False)
            vRepRetardadaR3 = (bit8 = False)

            If bit2 = False And bit4 = False Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items(2)
            End If
            If bit16 = False And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items(2)
            End If

            If bit64 = False Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items(1)
            End If

            If bit128 = False Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(0)
            Else
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items(1)
            End If

            Dec2Bin(vConfigR3_2)

            If bit64 = False Then
                UCMTRL3.UCParamCB.CBAct.Checked = True
            Else
                UCMTRL3.UCParamCB.CBAct.Checked = False

            End If

            vVFFMaxDetR3 = AgrupaHexValues(vVFFMaxDetR3_2, vVFFMaxDetR3_1)
            UCMTRL3.UCParam1.vMaxDet = vVFFMaxDetR3

            vVFFMaxRepR3 = AgrupaHexValues(vVFFMaxRepR3_2, vVFFMaxRepR3_1)
            UCMTRL3.UCParam1.vMaxRep = vVFFMaxRepR3

            If bit2 = False Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If

            vVFFMinDetR3 = AgrupaHexValues(vVFFMinDetR3_2, vVFFMinDetR3_1)
            UCMTRL3.UCParam1.vMinDet = vVFFMinDetR3

            vVFFMinRepR3 = AgrupaHexValues(vVFFMinRepR3_2, vVFFMinRepR3_1)
            UCMTRL3.UCParam1.vMinRep = vVFFMinRepR3

            If bit4 = False Then
                UCMTRL3.UCParam1.CBMin.Checked = True
                UCMTRL3.UCParam1.TBMinDet.Enabled = True
                UCMTRL3.UCParam1.TBMinRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMin.Checked = False
                UCMTRL3.UCParam1.TBMinDet.Enabled = False
                UCMTRL3.UCParam1.TBMinRep.Enabled = False
            End If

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

            vDFFDetR3 = AgrupaHexValues(vDFFDetR3_2, vDFFDetR3_1)
            UCMTRL3.UCParam3.vMaxDet = vDFFDetR3

            vDFFRepR3 = AgrupaHexValues(vDFFRepR3_2, vDFFRepR3_1)
            UCMTRL3.UCParam3.vMaxRep = vDFFRepR3

            If bit32 = False Then
                UCMTRL3.UCParam3.CBMax.Checked = True
                UCMTRL3.UCParam3.TBMaxDet.Enabled = True
                UCMTRL3.UCParam3.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam3.CBMax.Checked = False
                UCMTRL3.UCParam3.TBMaxDet.Enabled = False
                UCMTRL3.UCParam3.TBMaxRep.Enabled = False
            End If


            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
            ' ***********************************************************************************
        End If

        ' Both flags are cleared at the end of every decode, whichever relays were present.
        upgrading(NodeActiu) = False
        downgrading(NodeActiu) = False

    End Sub

    ''' <summary>
    ''' Rebuilds Valors from the controls in the layout AplicaValors reads. ReDim resets every byte
    ''' to zero, and index 0 is never used because writing starts at 1.
    ''' </summary>
    Public Sub emplenaValors()
        ' The same extreuLongRAM length is passed to EnviaDades, so the buffer size and the amount
        ' sent agree.
        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        ' idxV advances through the same positions AplicaValors reads, so after this method it
        ' points one past the last byte written.
        idxV = 1

        ' The history pairs go first, encoded with UCParam1, UCParam2 and UCParam3 scaling, which
        ' is the scaling selExtremsSegonsGama gives UCHist. Each call stands for one pair of the
        ' layout.
        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        emplenaValorsTB(UCHist.TBHist2.Text, UCMTRL1.UCParam2)
        emplenaValorsTB(UCHist.TBHist3.Text, UCMTRL1.UCParam3)

        If es420(NodeActiu) = True Then

            ' Only the pair for the selected quantity takes the typed 4/20 mA texts. The other
            ' pairs are turned back into display text and encoded again, so they are written with
            ' the values last read.
            If UC420.CMBSel420.SelectedIndex <= 2 Then
                ' Selections 0, 1 and 2 all share the VFF pair and UCParam1 scaling.
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)

                ' SelectedIndex has a single value, so at most one of the three branches sets
                ' vFlagLlC. When none matches, the flag keeps the value last read by AplicaValors.
                vFlagLlC = 14
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vVFF4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vVFF20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If

            If UC420.CMBSel420.SelectedIndex = 3 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)

                ' Selection 4 writes 11 below, so the flag byte differs with the selection: 14 for
                ' 0 to 2, 13 for 3 and 11 for 4.
                vFlagLlC = 13
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vDFF4mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vDFF20mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
            End If

            If UC420.CMBSel420.SelectedIndex = 4 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)

                vFlagLlC = 11
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
            End If

            ' Written after all three pairs, at the position where AplicaValors reads vFlagLlC.
            Valors(idxV) = vFlagLlC
            idxV = idxV + 1

        End If

        ' CInt throws if the node box does not hold numeric text. VerificaNewDades runs before
        ' this method on the save and send paths; entraEnEdicio calls it without that check.
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text)
        idxV = idxV + 1

        ' Built with the same bit layout that AplicaValors decodes: language | lock×4 | screen×8 |
        ' 128 when CBInf7 is unchecked.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBBloqueig.SelectedIndex * 4
        ' Example: language 2, lock 1, screen 3 and CBInf7 unchecked give 2 + 4 + 24 + 128 = 158,
        ' the value AplicaValors decodes back to the same selections.
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBPantalla.SelectedIndex * 8
        If UCInfoGral.CBInf7.Checked = False Then
            Valors(idxV) = Valors(idxV) Or 128
        End If

        idxV = idxV + 1

        Valors(idxV) = 0
        ' The refresh index times 4 fills bits 2 and 3. Refresh 2 with selection 3 gives 8 + 48 =
        ' 56, matching the example in AplicaValors.
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBRefresc.SelectedIndex * 4
        ' Without the 4–20 mA option the selection bits stay zero.
        If es420(NodeActiu) = True Then
            Valors(idxV) = Valors(idxV) Or UC420.CMBSel420.SelectedIndex * 16
        End If

        idxV = idxV + 1

        If NumReles(NodeActiu) > 0 Then
            ' The relay's timing pairs are written before its configuration bytes, matching
            ' AplicaValors' read order.
            emplenaValorsTB_TMR(UCTRL1, True)

            Valors(idxV) = 0
            ' The Or chain relies on each index fitting its field: MDet, MRep, AlR and StR 0 or 1,
            ' and GDet and GRep 0 to 2. A larger index would run into the next field's bits.
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or UCTRL1.CMBGRep.SelectedIndex * 16

            Valors(idxV) = Valors(idxV) Or UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or UCMTRL1.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1

            Valors(idxV) = 0
            ' Bit 0 is set when no function of the relay is enabled. AplicaValors never reads it
            ' back; it recomputes the same fact from the check boxes through algunParamActiu.
            If algunParamActiu(1) = False Then
                Valors(idxV) = Valors(idxV) Or 1
            End If

            ' Each unchecked box sets its bit. This is the inverse that AplicaValors reads, where
            ' a set bit means the function is off.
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
            If UCMTRL1.UCParamCB.CBAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 64
            End If

            idxV = idxV + 1

            ' Ten pairs in this order. AplicaValors reads them back into the VFF, F and DFF fields
            ' in the same order.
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


        ' Relay 2's block is built exactly like relay 1's, from UCTRL2 and UCMTRL2.
        If NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(UCTRL2, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or UCTRL2.CMBGRep.SelectedIndex * 16

            Valors(idxV) = Valors(idxV) Or UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or UCMTRL2.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1

            Valors(idxV) = 0
            If algunParamActiu(2) = False Then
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
            If UCMTRL2.UCParamCB.CBAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 64
            End If

            idxV = idxV + 1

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


        ' Relay 3's block follows the same pattern, from UCTRL3 and UCMTRL3.
        If NumReles(NodeActiu) > 2 Then
            emplenaValorsTB_TMR(UCTRL3, True)

            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBGDet.SelectedIndex * 2
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBMRep.SelectedIndex * 8
            Valors(idxV) = Valors(idxV) Or UCTRL3.CMBGRep.SelectedIndex * 16

            Valors(idxV) = Valors(idxV) Or UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64
            Valors(idxV) = Valors(idxV) Or UCMTRL3.UcStR.CMBStR.SelectedIndex * 128

            idxV = idxV + 1


            Valors(idxV) = 0
            If algunParamActiu(3) = False Then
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
            If UCMTRL3.UCParamCB.CBAct.Checked = False Then
                Valors(idxV) = Valors(idxV) Or 64
            End If

            idxV = idxV + 1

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

    End Sub


    ''' <summary>
    ''' State 6 (failed read) disables save, reload, edit and send. State 4 disables every device
    ''' command.
    ''' </summary>
    Public Sub controlMenusDev()


        ' The three top menus are turned back on first, undoing deshabilitaMenuLocal after a
        ' device read or send.
        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True

        If fPresent(NodeActiu) = 6 Then
            MnuGuardar.Enabled = False
            MnuGuardarCom.Enabled = False
            MnuRecuperar.Enabled = False
            ' Overrides the MnuEdit value set a few lines above, so in state 6 editing stays off.
            MnuEdit.Enabled = False
        Else
            MnuGuardar.Enabled = True
            MnuGuardarCom.Enabled = True
            MnuRecuperar.Enabled = True
            MnuEdit.Enabled = True
        End If

        MnuTancar.Enabled = True

        ' This test is separate from the state 6 test above. State 4 only changes device items and
        ' leaves the file items as already set.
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
    ''' controlMenusDev turns these back on; both device routines call it at the end.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' advice False skips the unsaved-settings prompt entirely and reads straight away.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)

        Dim resposta As MsgBoxResult

        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                resposta = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
                If resposta = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf resposta = MsgBoxResult.Yes Then
                    ' If the save fails or savefile returns no name, fSalvat stays False and the
                    ' read is not started.
                    saveSpecificFile(Me.FileName)
                    If fSalvat(NodeActiu) = False Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Input stays disabled for the whole read. It is re-enabled at the end on both the success
        ' and the failure path.
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        intents = 0

        ' Same retry rule as in log: only a 0 result ends the loop, and the four-try limit depends
        ' on intents being advanced by the call.
        Do While intents < 4
            ' False is passed to RecuperaDades. Cases 1 to 6 are empty, so they retry.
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
            ' NouFormulari gets state 3, the model and version held in modelTmp and versioTmp, and
            ' an empty name.
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            ' The failed read leaves the form in state 6 and marked as saved, so closing it does
            ' not offer to save settings that were never read.
            FileName = Idiomes.msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(Idiomes.msg(102))
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

        fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()
    End Sub

    Public Sub sendDadesToDevice()

        Dim res As MsgBoxResult

        ' Validation runs before the confirmation prompt, so data that fails it never reaches
        ' EnviaDades.
        If VerificaNewDades() = False Then
            presentaErrorsEdicio(True)
            Exit Sub
        Else

            ' Answering No returns without touching menus, cursor or Valors.
            res = MsgBox(Idiomes.msg(121), MsgBoxStyle.YesNo)

            If res = MsgBoxResult.Yes Then

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                fPrincipal.desHabilitaControlsEntrada(True)

                deshabilitaMenuLocal()

                ' Valors is rebuilt from the screen just before sending. Its size and the length
                ' passed to EnviaDades come from extreuLongRAM with the same arguments.
                emplenaValors()

                intents = 0

                ' Result codes 1–8 all retry; only 0 counts as success.
                Do While intents < 4
                    ' The result is converted with CInt before matching. Any code other than 0,
                    ' listed or not, loops again.
                    Select Case CInt(EnviaDades(TSVO_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)))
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
                    ' Redisplays from the Valors just sent, without touching the version box.
                    AplicaValors(False)
                Else
                    ' On failure the screen keeps the edited values and the node state is left as
                    ' it was, unlike a failed read.
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(Idiomes.msg(102))
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default

                fPrincipal.desHabilitaControlsEntrada(False)
                controlMenusDev()
            End If
        End If

    End Sub


    ''' <summary>
    ''' str is Nothing for "save as" and the current name for "save". Nothing is written unless
    ''' validation passes. An empty result from savefile leaves fSalvat and the title unchanged.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)

        If VerificaNewDades() = False Then

            presentaErrorsEdicio(True)
            Exit Sub

        Else

            ' Valors is rebuilt from the current screen before savefile is called.
            emplenaValors()

            Dim NomFitxer As String

            NomFitxer = savefile(str)

            If NomFitxer <> vbNullString Then
                fSalvat(NodeActiu) = True
                ' Setting FileName rewrites the title with the new name before the tree node is
                ' renamed.
                FileName = NomFitxer
                modTreeViewNode(FileName, NodeActiu)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Gives every relay the same shape: UCParam1 and UCParam2 with max and min, UCParam3 without
    ''' min, and the CB option. These are set before carregaTabMTreballGral is called with the three
    ''' relay controls.
    ''' </summary>
    Public Sub carregaTabMTreball()

        UCMTRL1.UCParam1.paramMxMn = True
        UCMTRL1.UCParam2.paramMxMn = True
        UCMTRL1.UCParam3.paramMxMn = False
        UCMTRL1.nParams = 3
        UCMTRL1.paramCB = True

        UCMTRL2.UCParam1.paramMxMn = True
        UCMTRL2.UCParam2.paramMxMn = True
        UCMTRL2.UCParam3.paramMxMn = False
        UCMTRL2.nParams = 3
        UCMTRL2.paramCB = True

        UCMTRL3.UCParam1.paramMxMn = True
        UCMTRL3.UCParam2.paramMxMn = True
        UCMTRL3.UCParam3.paramMxMn = False
        UCMTRL3.nParams = 3
        UCMTRL3.paramCB = True

        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)

    End Sub


    Public Sub LoadInstancia()

        Dim i As Integer
        Dim nPestanyes As Integer

        UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)

        carregaTabMTreball()

        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)

        UCHist.carregausercontrol()

        ' The language texts are applied before TextesCaixes runs and before the language list
        ' below is rebuilt.
        canviIdiomaFormulari("SVO", Idioma, NodeActiu)
        TextesCaixes()

        ' The order of these items must match the two-bit language field. The fourth entry depends
        ' on the node.
        UCInterf.CMBIdioma.Items.Clear()
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        ' The fourth name depends on the node, while the first three are fixed.
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        ' Sets the UCParam limits and gives UCHist relay 1's scaling; it reads Gama for the node.
        selExtremsSegonsGama()

        ' Device communication is unavailable offline or when the form was opened from a load.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        ' Control AparellCEC
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If

        ' Only this exact model gets the enlarged display and the nine per-relay boxes that log
        ' fills. Other models do not change them here.
        If Model(NodeActiu) = "SVO93A301400" Then
            ' Each label and value box gets the same size and the same x position. TBVal03 is set
            ' with relay 1's boxes, TBVal02 with relay 2's and TBVal01 with relay 3's.
            UCDisplay.LblMag03.Size = New System.Drawing.Size(110, 28)
            UCDisplay.TBVal03.Location = New System.Drawing.Point(360, 0)
            UCDisplay.TBVal03.Size = New System.Drawing.Size(56, 30)

            UCDisplay.TBRL1V12.Visible = True
            UCDisplay.TBRL1V12.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL1V23.Visible = True
            UCDisplay.TBRL1V23.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL1V13.Visible = True
            UCDisplay.TBRL1V13.Size = New System.Drawing.Size(56, 40)

            UCDisplay.LblMag02.Size = New System.Drawing.Size(110, 28)
            UCDisplay.TBVal02.Location = New System.Drawing.Point(360, 0)
            UCDisplay.TBVal02.Size = New System.Drawing.Size(56, 30)

            UCDisplay.TBRL2V12.Visible = True
            UCDisplay.TBRL2V12.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL2V23.Visible = True
            UCDisplay.TBRL2V23.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL2V13.Visible = True
            UCDisplay.TBRL2V13.Size = New System.Drawing.Size(56, 40)

            UCDisplay.LblMag01.Size = New System.Drawing.Size(110, 28)
            UCDisplay.TBVal01.Location = New System.Drawing.Point(360, 0)
            UCDisplay.TBVal01.Size = New System.Drawing.Size(56, 30)

            UCDisplay.TBRL3V12.Visible = True
            UCDisplay.TBRL3V12.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL3V23.Visible = True
            UCDisplay.TBRL3V23.Size = New System.Drawing.Size(56, 40)

            UCDisplay.TBRL3V13.Visible = True
            UCDisplay.TBRL3V13.Size = New System.Drawing.Size(56, 40)

        End If

        ' Outside edit mode all setting pages are read-only. TPLog is usable only in states 1–3.
        nPestanyes = TabControl.TabCount
        ' Pages are matched by Name, so the "TPLog" text must stay equal to that page's name.
        For i = 0 To nPestanyes - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                Else
                    TabControl.TabPages(i).Enabled = False
                End If
            End If
        Next


    End Sub

    Public Sub entraEnEdicio()

        ' Only one of Modify and Apply/Cancel is enabled at a time; surtDeEdicio swaps them back.
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        ' The settings are marked unsaved as soon as editing starts, even if nothing is changed
        ' afterwards.
        fSalvat(NodeActiu) = False
        ' This snapshots the current screen into Valors. Cancelling later calls
        ' AplicaValors(False), which rebuilds every control from Valors, so this snapshot is the
        ' state that cancel returns to.
        emplenaValors()
        Dim i As Integer
        Dim nPestanyes As Integer

        nPestanyes = TabControl.TabCount
        ' While editing, every settings page is unlocked and the log page is locked.
        For i = 0 To nPestanyes - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = True
            Else
                TabControl.TabPages(i).Enabled = False
            End If
        Next

    End Sub


    ''' <summary>
    ''' Returns False, and stays in edit mode, when accepted data fails validation. Cancelling
    ''' restores the screen from the Valors snapshot taken when editing began.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        Dim i As Integer
        Dim nPestanyes As Integer

        If aceptat = False Then
            ' Rebuilds every control from the snapshot taken by entraEnEdicio without changing the
            ' version box.
            AplicaValors(False)

            ' These results are ignored. The checks only run against the restored values.
            UCInfoGral.controlValParametre(1)

            If es420(NodeActiu) = True Then
                Select Case UC420.CMBSel420.SelectedIndex
                    Case 0, 1, 2
                        UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                    Case 3
                        UC420.controlValParametre(UCMTRL1.UCParam3, 0)
                    Case 4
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
            'check for new data.

            If VerificaNewDades() = False Then
                ' Menus and pages are left in edit mode, so the fields can be corrected and
                ' applied again.
                Return False
            End If

        End If

        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        ' entraEnEdicio disabled TPLog, so for states other than 1–3 it stays disabled here.
        nPestanyes = TabControl.TabCount
        For i = 0 To nPestanyes - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next

        Return True

    End Function

    Private Sub MnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        sendDadesToDevice()
    End Sub

    Private Sub MnuRecuperar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' Passes the form type "SVO" and the model shown in LblModel.
        recuperarFitxer("SVO", LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        ' Saves under the current name; the next handler passes Nothing for the save-as path.
        saveSpecificFile(FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        ' True makes the read ask about unsaved settings first.
        RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' Resetting to -1 first makes selecting TPLog raise SelectedIndexChanged even when it is
        ' already the current page. The handler ignores the -1.
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = Me.TPLog

    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' Goes through the shared entraEnEdicioGeneral rather than calling entraEnEdicio directly.
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)

    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged

        ' The -1 set by MnuInspector_Click arrives here and does nothing. The SelectedTab change
        ' that follows raises the event again with a real index.
        If TabControl.SelectedIndex = -1 Then

        Else
            tabControlChanges(TabControl)

            'Validaci‚ intents de c!lcul de les caixes de text que emmarquen els mil.lisegon
            'dels timers.
            If TabControl.SelectedTab.Name = "TPTimer" Then
                ' Uses the delay flags stored by the last AplicaValors. algunParamActiu reads the
                ' check boxes as they are now, so edits to the enable boxes show up on each visit.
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

        End If

    End Sub

End Class
