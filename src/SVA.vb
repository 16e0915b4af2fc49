' Form for one configuration node of a device with up to three relays: it turns a flat one-based
' byte buffer, Valors, into the state of its user controls and rebuilds that buffer from the
' controls. AplicaValors reads Valors in a fixed order, splitting byte pairs into the per-relay
' fields below and decoding packed flag bytes, while emplenaValors writes the buffer back in the
' same order, so the two must always change together. Device exchange (RecuperaDadesFromDevice,
' sendDadesToDevice, log) retries shared communication routines until they return 0 or the shared
' counter intents reaches 4. Edit mode packs the controls into Valors on entry, so a cancel can
' restore them through AplicaValors. Most state is indexed by the shared NodeActiu, and fPresent
' and fSalvat for that node decide which menus, tabs and save prompts apply.
Option Strict Off
Option Explicit On 

Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms


Public Class SVA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Bit masks over the second per-relay configuration byte that emplenaValors builds: &amp;H2
    ''' and &amp;H4 are the max and min flags of UCParam1, &amp;H8 and &amp;H10 those of UCParam2,
    ''' and &amp;H20 the max flag of UCParam3. A set bit means the matching check box is unticked.
    ''' Each NOT_ constant is the bitwise complement of its mask, for clearing that bit with And.
    ''' For example, NOT_MASC_MAX_TENSIO = &amp;HFFFFFFFD = Not &amp;H2 = -3.
    ''' </summary>
    Public Const MASC_MAX_TENSIO As Integer = &H2&
    Public Const NOT_MASC_MAX_TENSIO As Integer = &HFFFFFFFD
    Public Const MASC_MIN_TENSIO As Integer = &H4&
    Public Const NOT_MASC_MIN_TENSIO As Integer = &HFFFFFFFB
    Public Const MASC_MAX_FREQ As Integer = &H8&
    Public Const NOT_MASC_MAX_FREQ As Integer = &HFFFFFFF7
    Public Const MASC_MIN_FREQ As Integer = &H10&
    Public Const NOT_MASC_MIN_FREQ As Integer = &HFFFFFFEF
    Public Const MASC_MAX_CC As Integer = &H20&
    Public Const NOT_MASC_MAX_CC As Integer = &HFFFFFFDF

    ''' <summary>
    ''' Passed as the first argument of EnviaDades in sendDadesToDevice, together with the buffer
    ''' length from extreuLongRAM.
    ''' </summary>
    Public Const TSVA_TX As Integer = 500

    'VARIABLES DE FORMULARI
    Public vV4mA As String
    ''' <summary>
    ''' Each 4-20 mA value is held as two bytes plus a string. The _2 byte is read from Valors first
    ''' and the _1 byte second, and AgrupaHexValues(_2, _1) combines them into the string field.
    ''' These fields are read only when es420 is set for the node, and emplenaValors writes back the
    ''' pairs not selected in CMBSel420 from these strings.
    ''' </summary>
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
    ''' Byte read after the six 4-20 mA pairs. emplenaValors overwrites it with 14, 13 or 11 for
    ''' CMBSel420 index 0, 1 or 2; with no matching index it writes back the value last read.
    ''' </summary>
    Private vFlagLlC As Byte

    ''' <summary>
    ''' Derived in AplicaValors from the first configuration byte of relay 1: detection counts as
    ''' delayed when the bit1 flag is clear, and reset counts as delayed when the bit8 flag is
    ''' clear. Both values feed TextesCaixesTempoRi and the AnalisiCaixes routines, in AplicaValors
    ''' and again whenever the timer tab is opened.
    ''' </summary>
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean
    ''' <summary>
    ''' Timer byte pairs for relay 1, read _2 then _1 for detection and then for reset, before the
    ''' two configuration bytes of the relay.
    ''' </summary>
    Public vTempDetecR1 As String
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ''' <summary>
    ''' Threshold pairs for relay 1, read in the order VMax, VMin, FMax, FMin and CCMax, each as
    ''' detect then reset. AplicaValors combines each pair with AgrupaHexValues and hands the string
    ''' to the matching property of UCParam1, UCParam2 or UCParam3.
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
    Private vCCMaxDetR1_2 As Byte
    Private vCCMaxDetR1_1 As Byte
    Private vCCMaxDetR1 As String
    Private vCCMaxRepR1_2 As Byte
    Private vCCMaxRepR1_1 As Byte
    Private vCCMaxRepR1 As String

    ''' <summary>
    ''' Relay 2 counterparts of the relay 1 fields, filled only when NumReles for the node exceeds
    ''' 1.
    ''' </summary>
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


    ''' <summary>
    ''' Relay 3 counterparts, filled only when NumReles for the node exceeds 2.
    ''' </summary>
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

    'Propietat de Nom de fitxer
    Private sFileName As String
    ''' <summary>
    ''' Form caption captured in SVA_Load before FileName first rewrites it. The FileName setter
    ''' always builds the title from this base, so repeated sets never stack prefixes.
    ''' </summary>
    Private originalName As String

    ''' <summary>
    ''' Setting FileName stores the path and rebuilds the caption from the base, the node number and
    ''' the file stem. Getting it returns the stored path unchanged.
    ''' </summary>
    Public Property FileName() As String
        Set(ByVal Value As String)

            sFileName = Value
            ' Node numbers are shown one-based and padded to two digits: NodeActiu = 4 gives "05:"
            ' and NodeActiu = 11 gives "12:".
            Dim myIntNode As String = (NodeActiu + 1).ToString()


            If NodeActiu + 1 < 10 Then myIntNode = "0" & myIntNode
            myIntNode = myIntNode & ":"

            Dim myAuxString As String
            ' A blank or whitespace-only name shows msg(16) after the node prefix instead of a
            ' file stem.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & myIntNode & msg(16)
            Else
                ' The first Mid takes everything after the last separator, so "cfg\linia.sva"
                ' gives "linia.sva" (9 characters). The second Mid starts at the same place but
                ' takes Len - 4 characters, giving "linia", which drops a four-character
                ' extension. The last segment must be at least four characters long, because Mid
                ' rejects a negative length.
                myAuxString = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                myAuxString = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(myAuxString) - 4)
                Me.Text = originalName & " - " & myIntNode & myAuxString
            End If
        End Set
        Get
            FileName = sFileName
        End Get
    End Property
    ''' <summary>
    ''' Reports whether relay nRele has at least one limit check box ticked: min or max of UCParam1
    ''' or UCParam2, or max of UCParam3, the only box UCParam3 has. Any nRele other than 1, 2 or 3
    ''' gives False. emplenaValors sets flag &amp;H1 in the second configuration byte when this is
    ''' False, and the timer combos are rebuilt from this result.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean

        Dim ua As Integer

        algunParamActiu = False

        Select Case nRele
            Case Is = 1
                'teig que veure si tots els controls de param estan desactivats
                'portava active_MAX, actiu_MIN canviat a rep i p4, p6, que inclou cc, canviat a p2
                If UCMTRL1.UCParam1.CBMin.Checked = True Or UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL1.UCParam2.CBMin.Checked = True Or UCMTRL1.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL1.UCParam3.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case Is = 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL2.UCParam2.CBMin.Checked = True Or UCMTRL2.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL2.UCParam3.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case Is = 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL3.UCParam2.CBMin.Checked = True Or UCMTRL3.UCParam2.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
                If UCMTRL3.UCParam3.CBMax.Checked = True Then
                    algunParamActiu = True
                End If

        End Select

    End Function
    Private Sub SVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption must be saved before FileName = "" rewrites it, since the setter builds
        ' every later title from originalName.
        originalName = Me.Text

        'Com que els noms hi son dins els tabcontrols, falta posar-los dins el text de la caixa
        FileName = ""
        'Codi per adaptar els formularis a les dimensions de la pantalla
        'en cas que estigui "minimized" donarà problemes
        adaptaSizeScreenForm(Me, False)
        ' Sizing runs before LoadInstancia fills and translates the child controls and sets the
        ' ranges for the node's Gama.
        LoadInstancia()


        ' Tab icons come from the main form's image list; indexes 0 to 3 give one icon to each tab
        ' page in the order below.
        Me.TabControl.ImageList = fPrincipal.TPagImageList

        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3

    End Sub
    ''' <summary>
    ''' Up to two prompts can run: first for an unsaved log, then for an unsaved configuration.
    ''' Cancel on either keeps the form open.
    ''' </summary>
    Private Sub SVA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim nRet As MsgBoxResult


        ' Yes writes the log with UCLog.gravaLog and No leaves it unwritten; either way the close
        ' goes on to the configuration check.
        If UCLog.saved = False Then
            nRet = MsgBox(Idiomes.msg(149) & Chr(13) & Chr(10) & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
            If nRet = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf nRet = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If

        ' saveAllFiles 1 or 2 answers the configuration prompt in advance as Yes or No. Otherwise
        ' the user is asked only when fSalvat for the node is False. When no prompt runs, nRet
        ' keeps the log prompt's answer or zero, and neither counts as Cancel below.
        If saveAllFiles = 1 Then
            nRet = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            nRet = MsgBoxResult.No
        Else
            If fSalvat(NodeActiu) = False Then
                nRet = MsgBox(Idiomes.msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
            End If
        End If

        If nRet = MsgBoxResult.Cancel Then
            e.Cancel = True
        Else
            If fSalvat(NodeActiu) = False Then
                If nRet = MsgBoxResult.Yes Then
                    ' If the save does not leave fSalvat True for the node, the close is cancelled
                    ' so unsaved data stay open.
                    saveSpecificFile(FileName)
                    If fSalvat(NodeActiu) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

            End If
            ' The node index is copied before remFormulari, so eraseTreeViewNode gets the index
            ' this close started with. Edit mode is left last, through
            ' selConfiguracioEdicio(False).
            Dim myNode As Integer = NodeActiu
            remFormulari()
            eraseTreeViewNode(myNode)
            If modeEdicio = True Then selConfiguracioEdicio(False)
        End If

    End Sub
    ''' <summary>
    ''' Sets nDec, cteIng, vMax and vMin on every relay's UCParam controls from the node's Gama,
    ''' which AplicaValors takes from Model starting at character index 9. Only 110, 230, 400 and
    ''' 440 are matched; any other value leaves UCParam1 and UCParam3 as they were. UCParam2 gets
    ''' the same values in every case. UCHist copies its constants from relay 1 at the end, so that
    ''' copy must stay after the assignments.
    ''' </summary>
    Sub selExtremsSegonsGama()
        'S'ha d'integrar dins la funció de càrrega de les constants d'edició
        'el codi corresponent a la CEEiMTreball
        Dim icm_Gama As Integer = CInt(Gama(NodeActiu))

        ' Within a branch all three relays get identical values. For 110, UCParam1 has cteIng 232,
        ' no decimals and limits 90 to 147.
        If icm_Gama = 110 Then
            '110 V
            '#####################################
            UCMTRL1.UCParam1.nDec = 0
            UCMTRL1.UCParam1.cteIng = 232
            UCMTRL1.UCParam1.vMax = 147
            UCMTRL1.UCParam1.vMin = 90
            '#####################################
            UCMTRL1.UCParam3.nDec = 2
            ' The UCParam3 settings (2 decimals, cteIng 456, limits 0 to 300) are the same in all
            ' four branches.
            UCMTRL1.UCParam3.cteIng = 456
            UCMTRL1.UCParam3.vMax = 300
            UCMTRL1.UCParam3.vMin = 0

            '#####################################
            UCMTRL2.UCParam1.nDec = 0
            UCMTRL2.UCParam1.cteIng = 232
            UCMTRL2.UCParam1.vMax = 147
            UCMTRL2.UCParam1.vMin = 90
            '#####################################
            UCMTRL2.UCParam3.nDec = 2
            UCMTRL2.UCParam3.cteIng = 456
            UCMTRL2.UCParam3.vMax = 300
            UCMTRL2.UCParam3.vMin = 0

            '#####################################
            UCMTRL3.UCParam1.nDec = 0
            UCMTRL3.UCParam1.cteIng = 232
            UCMTRL3.UCParam1.vMax = 147
            UCMTRL3.UCParam1.vMin = 90
            '#####################################
            UCMTRL3.UCParam3.nDec = 2
            UCMTRL3.UCParam3.cteIng = 456
            UCMTRL3.UCParam3.vMax = 300
            UCMTRL3.UCParam3.vMin = 0
        ElseIf icm_Gama = 230 Then
            '230 V
            '#####################################
            UCMTRL1.UCParam1.nDec = 0
            ' For 230, UCParam1 has cteIng 456 and limits 180 to 283.
            UCMTRL1.UCParam1.cteIng = 456
            UCMTRL1.UCParam1.vMax = 283
            UCMTRL1.UCParam1.vMin = 180
            '#####################################
            UCMTRL1.UCParam3.nDec = 2
            UCMTRL1.UCParam3.cteIng = 456
            UCMTRL1.UCParam3.vMax = 300
            UCMTRL1.UCParam3.vMin = 0
            '#####################################
            UCMTRL2.UCParam1.nDec = 0
            UCMTRL2.UCParam1.cteIng = 456
            UCMTRL2.UCParam1.vMax = 283
            UCMTRL2.UCParam1.vMin = 180
            '#####################################
            UCMTRL2.UCParam3.nDec = 2
            UCMTRL2.UCParam3.cteIng = 456
            UCMTRL2.UCParam3.vMax = 300
            UCMTRL2.UCParam3.vMin = 0
            '#####################################
            UCMTRL3.UCParam1.nDec = 0
            UCMTRL3.UCParam1.cteIng = 456
            UCMTRL3.UCParam1.vMax = 283
            UCMTRL3.UCParam1.vMin = 180
            '#####################################
            UCMTRL3.UCParam3.nDec = 2
            UCMTRL3.UCParam3.cteIng = 456
            UCMTRL3.UCParam3.vMax = 300
            UCMTRL3.UCParam3.vMin = 0

        ElseIf icm_Gama = 400 Then

            '400 V
            '#####################################
            UCMTRL1.UCParam1.nDec = 0
            ' For 400, UCParam1 has cteIng 784 and limits 312 to 490.
            UCMTRL1.UCParam1.cteIng = 784
            UCMTRL1.UCParam1.vMax = 490
            UCMTRL1.UCParam1.vMin = 312
            UCMTRL1.UCParam3.nDec = 2
            UCMTRL1.UCParam3.cteIng = 456
            UCMTRL1.UCParam3.vMax = 300
            UCMTRL1.UCParam3.vMin = 0
            '#####################################
            UCMTRL2.UCParam1.nDec = 0
            UCMTRL2.UCParam1.cteIng = 784
            UCMTRL2.UCParam1.vMax = 490
            UCMTRL2.UCParam1.vMin = 312
            UCMTRL2.UCParam3.nDec = 2
            UCMTRL2.UCParam3.cteIng = 456
            UCMTRL2.UCParam3.vMax = 300
            UCMTRL2.UCParam3.vMin = 0
            '#####################################
            UCMTRL3.UCParam1.nDec = 0
            UCMTRL3.UCParam1.cteIng = 784
            UCMTRL3.UCParam1.vMax = 490
            UCMTRL3.UCParam1.vMin = 312
            UCMTRL3.UCParam3.nDec = 2
            UCMTRL3.UCParam3.cteIng = 456
            UCMTRL3.UCParam3.vMax = 300
            UCMTRL3.UCParam3.vMin = 0
        ElseIf icm_Gama = 440 Then
            '440 V
            '#####################################
            UCMTRL1.UCParam1.nDec = 0
            ' For 440, UCParam1 has cteIng 832 and limits 361 to 519.
            UCMTRL1.UCParam1.cteIng = 832
            UCMTRL1.UCParam1.vMax = 519
            UCMTRL1.UCParam1.vMin = 361
            UCMTRL1.UCParam3.nDec = 2
            UCMTRL1.UCParam3.cteIng = 456
            UCMTRL1.UCParam3.vMax = 300
            UCMTRL1.UCParam3.vMin = 0
            '#####################################
            UCMTRL2.UCParam1.nDec = 0
            UCMTRL2.UCParam1.cteIng = 832
            UCMTRL2.UCParam1.vMax = 519
            UCMTRL2.UCParam1.vMin = 361
            UCMTRL2.UCParam3.nDec = 2
            UCMTRL2.UCParam3.cteIng = 456
            UCMTRL2.UCParam3.vMax = 300
            UCMTRL2.UCParam3.vMin = 0
            '#####################################
            UCMTRL3.UCParam1.nDec = 0
            UCMTRL3.UCParam1.cteIng = 832
            UCMTRL3.UCParam1.vMax = 519
            UCMTRL3.UCParam1.vMin = 361
            UCMTRL3.UCParam3.nDec = 2
            UCMTRL3.UCParam3.cteIng = 456
            UCMTRL3.UCParam3.vMax = 300
            UCMTRL3.UCParam3.vMin = 0
        End If
        ' UCParam2 is set outside the branches, so it is filled even for an unmatched Gama. Its
        ' vMax and vMin are given as strings here, unlike the numeric limits above.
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
        ' History slots map to relay 1's parameters the same way emplenaValors packs TBHist1 to
        ' TBHist4: slot 1 to UCParam1, slots 2 and 3 both to UCParam2, and slot 4 to UCParam3.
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
    ''' Reads live values through LogDades into ValorsLog and shows them in UCDisplay. On failure it
    ''' puts the node in state 6 and stops polling.
    ''' </summary>
    Sub log()
        Dim iRetCom As Integer
        Dim tmpVal As Integer


        ' intents is shared with the communication code and is only tested here. The loop ends on
        ' return code 0 or once intents reaches 4. The other branches only name codes 1 to 6 and
        ' take no action.
        intents = 0
        Do While intents < 4
            'Descarrega les dades del Log
            iRetCom = LogDades()
            If iRetCom = 0 Then
                'Nosaltres interpretem
                Exit Do
            ElseIf iRetCom = 1 Then
                'PortTancat
            ElseIf iRetCom = 2 Then
                'PortOcupat
            ElseIf iRetCom = 3 Then
                'no resposta
            ElseIf iRetCom = 4 Then
                'no resposta
            ElseIf iRetCom = 5 Then
                'error de checksume
            ElseIf iRetCom = 6 Then
                'error desconegut
            End If
        Loop

        ' intents below 4 means LogDades returned 0. ValorsLog is one-based: bytes 1-2, 3-4 and
        ' 5-6 are pairs for UCParam1, UCParam2 and UCParam3, each scaled for display by
        ' AdaptaValorsVisualitzacio with that parameter, and byte 7 carries relay states.
        If intents < 4 Then
            tmpVal = 1
            UCDisplay.TBVal01.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(tmpVal), ValorsLog(tmpVal + 1)), UCMTRL1.UCParam1)
            tmpVal = tmpVal + 2
            UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(tmpVal), ValorsLog(tmpVal + 1)), UCMTRL1.UCParam2)
            tmpVal = tmpVal + 2
            UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(tmpVal), ValorsLog(tmpVal + 1)), UCMTRL1.UCParam3)
            tmpVal = tmpVal + 2
            ' Dec2Bin fills the shared bit flags from byte 7, and bit8, bit16 and bit32 become the
            ' display states of relays 1, 2 and 3.
            Dec2Bin(ValorsLog(tmpVal))
            UCDisplay.stRL1 = bit8
            UCDisplay.stRL2 = bit16
            UCDisplay.stRL3 = bit32

            ' A node left in state 6 by an earlier failure goes back to state 3 once a read
            ' succeeds. Its caption is cleared and it is marked unsaved.
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            'Mostrar un missatge d'error de LOG
            FileName = msg(18)
            fPresent(NodeActiu) = 6
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
            ' Polling is switched off and the poll button image reset to 0, so the display shows
            ' polling as stopped after a failed read.
            modePooling = False
            UCDisplay.BtnPooling.ImageIndex = 0

        End If
        Me.Cursor = Cursors.Default

        Exit Sub
    End Sub
    Sub tanca()
        ' Closing goes through SVA_Closing, so the log and save prompts apply here too.
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs every applicable validation and combines the results, continuing after a failure so
    ''' each control can add its message to StrDescrErrors, which is cleared first. Returns True
    ''' only when every check passed.
    ''' </summary>
    Function VerificaNewDades() As Boolean

        Dim bOK As Boolean = True
        Dim bRet As Boolean = True
        Dim ua As Integer
        StrDescrErrors = ""
        bRet = UCInfoGral.controlValParametre(1)
        If bRet = False Then
            'S'ha detectat algun error
            bOK = False
        End If


        ' The 4-20 mA block is validated only where es420 is set. CMBSel420 index 0, 1 or 2
        ' validates against UCParam1, UCParam2 or UCParam3 of relay 1; any other index leaves bRet
        ' at the general result.
        If es420(NodeActiu) = True Then
            '##############################################################################
            'Info Val420
            '#############################################################################
            Select Case UC420.CMBSel420.SelectedIndex
                Case Is = 0 'tensio
                    '##############################################################################
                    bRet = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                Case Is = 1
                    '##############################################################################
                    bRet = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                Case Is = 2 'ccarrega
                    '##############################################################################
                    bRet = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
            End Select

            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
        End If


        ' Relay checks are cumulative: NumReles 2 validates relays 1 and 2, each through its
        ' margin control and its timer control.
        If NumReles(NodeActiu) > 0 Then
            bRet = UCMTRL1.controlValParametre
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
            bRet = UCTRL1.controlValParametre(0)
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If

        End If


        If NumReles(NodeActiu) > 1 Then
            bRet = UCMTRL2.controlValParametre
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
            bRet = UCTRL2.controlValParametre(0)
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
        End If

        If NumReles(NodeActiu) > 2 Then
            bRet = UCMTRL3.controlValParametre
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
            bRet = UCTRL3.controlValParametre(0)
            If bRet = False Then
                'S'ha detectat algun error
                bOK = False
            End If
        End If
        VerificaNewDades = bOK
    End Function
    ''' <summary>
    ''' Refreshes the texts of every child control, including all three relays' controls whatever
    ''' NumReles is.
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
    ''' Decodes Valors into fields and controls, and its read order defines the buffer layout. The
    ''' layout is eight history bytes, then the 13-byte 4-20 mA block when es420 is set, then the
    ''' node, display and refresh bytes. Each present relay then adds 4 timer bytes, 2 configuration
    ''' bytes and 20 threshold bytes. prenVersio decides whether txtVersio is overwritten from
    ''' Versio.
    ''' </summary>
    Sub AplicaValors(ByVal prenVersio As Boolean)

        Dim ua As Byte


        ' Inicialització dels Controls
        LblModel.Text = Model(NodeActiu)

        If prenVersio = True Then
            UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If

        ' Gama is everything from character index 9 of Model, so Model needs at least nine
        ' characters. selExtremsSegonsGama converts this text with CInt and matches it against
        ' 110, 230, 400 and 440.
        Gama(NodeActiu) = Model(NodeActiu).Substring(9)

        ' idxV is a shared cursor into the one-based Valors, and every read is followed by an
        ' increment. Adding or removing a read shifts every later field, and emplenaValors must
        ' shift the same way.
        idxV = 1
        vHistMaxV_2 = Valors(idxV)
        idxV += 1
        vHistMaxV_1 = Valors(idxV)
        idxV += 1
        vHistMaxF_2 = Valors(idxV)
        idxV += 1
        vHistMaxF_1 = Valors(idxV)
        idxV += 1
        vHistMinF_2 = Valors(idxV)
        idxV += 1
        vHistMinF_1 = Valors(idxV)
        idxV += 1
        vHistMaxCC_2 = Valors(idxV)
        idxV += 1
        vHistMaxCC_1 = Valors(idxV)
        idxV += 1


        ' Six 4-20 mA pairs and the vFlagLlC byte, 13 bytes in all, appear only on 4-20 mA models.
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

            vF4mA_2 = Valors(idxV)
            idxV += 1
            vF4mA_1 = Valors(idxV)
            idxV += 1
            vF4mA = AgrupaHexValues(vF4mA_2, vF4mA_1)


            vF20mA_2 = Valors(idxV)
            idxV += 1
            vF20mA_1 = Valors(idxV)
            idxV += 1
            vF20mA = AgrupaHexValues(vF20mA_2, vF20mA_1)


            vCC4mA_2 = Valors(idxV)
            idxV += 1
            vCC4mA_1 = Valors(idxV)
            idxV += 1
            vCC4mA = AgrupaHexValues(vCC4mA_2, vCC4mA_1)


            vCC20mA_2 = Valors(idxV)
            idxV += 1
            vCC20mA_1 = Valors(idxV)
            idxV += 1
            vCC20mA = AgrupaHexValues(vCC20mA_2, vCC20mA_1)


            vFlagLlC = Valors(idxV)
            idxV += 1
        End If
        ' Worked layout with es420 and three relays: the node byte is index 22, display 23 and
        ' refresh 24. Relay 1 spans 25 to 50, relay 2 spans 51 to 76 and relay 3 spans 77 to 102.
        ' Without es420, everything after the history bytes shifts down by 13.
        vNode = Valors(idxV)
        idxV = idxV + 1
        nNode(NodeActiu) = vNode
        vIdBlPant = Valors(idxV)
        idxV = idxV + 1

        vAcReLlaç = Valors(idxV)
        idxV = idxV + 1
        'Info temporitzacions
        If NumReles(NodeActiu) > 0 Then

            ' Per relay, the timer pairs come first, then vConfigR1_1 (timer and UcStR combo
            ' selections) and vConfigR1_2 (limit enable flags), then the ten threshold pairs.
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

            'info aparells de mesura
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

            vCCMaxDetR1_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxDetR1_1 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR1_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR1_1 = Valors(idxV)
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
            'info aparells de mesura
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

            vCCMaxDetR2_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxDetR2_1 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR2_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR2_1 = Valors(idxV)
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
            'info aparells de mesura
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

            vCCMaxDetR3_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxDetR3_1 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR3_2 = Valors(idxV)
            idxV = idxV + 1
            vCCMaxRepR3_1 = Valors(idxV)
            idxV = idxV + 1
        End If


        ' txtNode shows the node byte but is editable only when the character at index 6 of Model
        ' is 8. CDbl requires that character to be numeric.
        UCInfoGral.txtNode.Text = vNode
        UCInfoGral.txtNode.Enabled = False

        If CDbl(Model(NodeActiu).Substring(6, 1)) = 8 Then
            UCInfoGral.txtNode.Enabled = True
        End If

        UCInterf.CMBIdioma.SelectedIndex = -1
        ' Display byte layout, matching emplenaValors: bits 0-1 hold the language, bit 2 the lock,
        ' bits 3-6 (mask &H78) the screen, and bit 7 is set when CBInf7 is unticked. For example,
        ' 157 (&H9D) gives language item 1, lock item 1, screen item 3 (157 And &H78 = 24, 24 / 8
        ' = 3) and CBInf7 unticked. The refresh byte keeps CMBRefresc in bits 2-3 (mask &HC).
        UCInterf.CMBIdioma.Text = UCInterf.CMBIdioma.Items(vIdBlPant Mod 4)
        UCInterf.CMBBloqueig.Text = UCInterf.CMBBloqueig.Items(((vIdBlPant And &H4) / &H4))
        '22032011
        UCInterf.CMBPantalla.Text = UCInterf.CMBPantalla.Items(Int((vIdBlPant And &H78) / &H8))
        'Sessió webmaster, refresc de pantalla a la part positiva
        UCInterf.CMBRefresc.Text = UCInterf.CMBRefresc.Items(Int((vAcReLlaç And &HC) / 4))
        UCInfoGral.TxtBDescripcio.Text = Idiomes.MissatgeDescriptiu

        'Control per determinar l'acció de refresc pantalla
        'Atan que mostra el canvi en la pàgina que el fa
        Dim versioTmp As String

        ' The firmware version compared comes from versioDevice when fPresent is 1, 2 or 3, and
        ' from Versio otherwise. It needs at least three characters for Substring(0, 3).
        Select Case CInt(fPresent(NodeActiu))
            Case 1, 2, 3
                versioTmp = Trim(versioDevice(NodeActiu))
            Case Else
                versioTmp = Trim(Versio(NodeActiu))
        End Select

        ' At or above the limit from vLimitFW_SVA, CBInf7 is shown and ticked when bit &H80 of the
        ' display byte is clear. Below the limit it is hidden but ticked, so emplenaValors never
        ' sets &H80 for that firmware.
        If versioTmp.Substring(0, 3) >= vLimitFW_SVA(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
            UCInfoGral.CBInf7.Visible = True
            If vIdBlPant And &H80 Then
                UCInfoGral.CBInf7.Checked = False
            Else
                UCInfoGral.CBInf7.Checked = True
            End If


        Else
            UCInfoGral.CBInf7.Checked = True
            UCInfoGral.CBInf7.Visible = False
        End If


        ' History pairs are combined only after all bytes are read, and each goes to the UCHist
        ' slot numbered as in selExtremsSegonsGama.
        vHistMaxV = AgrupaHexValues(vHistMaxV_2, vHistMaxV_1)
        UCHist.vHist1 = vHistMaxV
        vHistMaxF = AgrupaHexValues(vHistMaxF_2, vHistMaxF_1)
        UCHist.vHist2 = vHistMaxF

        vHistMinF = AgrupaHexValues(vHistMinF_2, vHistMinF_1)
        UCHist.vHist3 = vHistMinF

        vHistMaxCC = AgrupaHexValues(vHistMaxCC_2, vHistMaxCC_1)
        UCHist.vHist4 = vHistMaxCC

        'Info Val420
        If es420(NodeActiu) = True Then
            ' Bits 4 and up of the refresh byte select the 4-20 mA quantity: Int(vAcReLlaç / 16)
            ' picks the CMBSel420 item and the stored pair that fills v4mA and v20mA. For example,
            ' 36 (&H24) gives refresh item (36 And &HC) / 4 = 1 and selection 2, the vCC pair. A
            ' selection above 2 matches no case and leaves v4mA and v20mA as they were.
            UC420.CMBSel420.Text = UC420.CMBSel420.Items(Int(vAcReLlaç / 16))
            Select Case Int((vAcReLlaç) / 16)
                Case Is = 0 'tensio
                    UC420.v4mA = vV4mA
                    UC420.v20mA = vV20mA

                Case Is = 1
                    UC420.v4mA = vF4mA
                    UC420.v20mA = vF20mA

                Case Is = 2
                    UC420.v4mA = vCC4mA
                    UC420.v20mA = vCC20mA

            End Select

        End If


        If NumReles(NodeActiu) > 0 Then
            ' Dec2Bin sets the shared flags bit1 to bit128 from the first configuration byte. They
            ' are read at the positions emplenaValors packs: CMBMDet in bit1, CMBGDet in
            ' bit2/bit4, CMBMRep in bit8, CMBGRep in bit16/bit32, and the UcStR combos in bit64
            ' and bit128.
            Dec2Bin(vConfigR1_1)

            ' A clear bit1 (CMBMDet index 0) marks delayed detection, and a clear bit8 marks
            ' delayed reset in the same way.
            vDetRetardadaR1 = Not bit1
            vRepRetardadaR1 = Not bit8

            ' The group index is a two-bit field: neither flag gives item 0, bit2 alone gives item
            ' 1 and bit4 alone gives item 2. With both set, none of the three tests matches and
            ' CMBGDet keeps its previous text. emplenaValors writes index * 2, so index 2 becomes
            ' 4, the bit4 flag.
            If bit2 = False And bit4 = False Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(0)
            End If
            If bit2 = True And bit4 = False Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(1)
            End If
            If bit2 = False And bit4 = True Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items(2)
            End If

            ' CMBGRep uses the same scheme with bit16 and bit32, written back as index * &H10.
            If bit16 = False And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(0)
            End If
            If bit16 = True And bit32 = False Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(1)
            End If
            If bit16 = False And bit32 = True Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items(2)
            End If

            If bit64 = False Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(0)
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items(1)
            End If
            If bit128 = False Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(0)
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items(1)
            End If

            ' This second Dec2Bin overwrites the shared flags, so every use of the first byte's
            ' bits must come before this call.
            Dec2Bin(vConfigR1_2)

            vVMaxDetR1 = AgrupaHexValues(vVMaxDetR1_2, vVMaxDetR1_1)
            UCMTRL1.UCParam1.vMaxDet = vVMaxDetR1
            vVMaxRepR1 = AgrupaHexValues(vVMaxRepR1_2, vVMaxRepR1_1)
            UCMTRL1.UCParam1.vMaxRep = vVMaxRepR1

            ' A clear flag means the limit is enabled, so the check box is ticked and both detect
            ' and reset boxes are editable. A set flag unticks the box and disables both boxes.
            ' The flag positions are those of the MASC constants.
            If bit2 = False Then
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR1 = AgrupaHexValues(vVMinDetR1_2, vVMinDetR1_1)
            UCMTRL1.UCParam1.vMinDet = vVMinDetR1
            vVMinRepR1 = AgrupaHexValues(vVMinRepR1_2, vVMinRepR1_1)
            UCMTRL1.UCParam1.vMinRep = vVMinRepR1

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


            ' Runs after all check boxes are set, because algunParamActiu reads them. The timer
            ' combos then take their texts and enablement from the delay flags.
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)

            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)

        End If

        ' Relay 2 is decoded exactly like relay 1, with its own fields and controls; the same
        ' ordering rule about the second Dec2Bin applies.
        If NumReles(NodeActiu) > 1 Then
            Dec2Bin(vConfigR2_1)

            vDetRetardadaR2 = Not bit1
            vRepRetardadaR2 = Not bit8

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


            vVMaxDetR2 = AgrupaHexValues(vVMaxDetR2_2, vVMaxDetR2_1)
            UCMTRL2.UCParam1.vMaxDet = vVMaxDetR2
            vVMaxRepR2 = AgrupaHexValues(vVMaxRepR2_2, vVMaxRepR2_1)
            UCMTRL2.UCParam1.vMaxRep = vVMaxRepR2

            If bit2 = False Then
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR2 = AgrupaHexValues(vVMinDetR2_2, vVMinDetR2_1)
            UCMTRL2.UCParam1.vMinDet = vVMinDetR2
            vVMinRepR2 = AgrupaHexValues(vVMinRepR2_2, vVMinRepR2_1)
            UCMTRL2.UCParam1.vMinRep = vVMinRepR2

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


            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)

            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)

        End If


        ' Relay 3 is decoded the same way, only when NumReles exceeds 2.
        If NumReles(NodeActiu) > 2 Then
            Dec2Bin(vConfigR3_1)

            vDetRetardadaR3 = Not bit1
            vRepRetardadaR3 = Not bit8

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

            vVMaxDetR3 = AgrupaHexValues(vVMaxDetR3_2, vVMaxDetR3_1)
            UCMTRL3.UCParam1.vMaxDet = vVMaxDetR3
            vVMaxRepR3 = AgrupaHexValues(vVMaxRepR3_2, vVMaxRepR3_1)
            UCMTRL3.UCParam1.vMaxRep = vVMaxRepR3

            If bit2 = False Then
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            Else
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            End If

            vVMinDetR3 = AgrupaHexValues(vVMinDetR3_2, vVMinDetR3_1)
            UCMTRL3.UCParam1.vMinDet = vVMinDetR3
            vVMinRepR3 = AgrupaHexValues(vVMinRepR3_2, vVMinRepR3_1)
            UCMTRL3.UCParam1.vMinRep = vVMinRepR3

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

            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
        End If
        ' Clears the node's upgrade and downgrade markers once the buffer has been applied to the
        ' controls.
        upgrading(NodeActiu) = False
        downgrading(NodeActiu) = False

    End Sub
    ''' <summary>
    ''' Rebuilds Valors from the controls in the order AplicaValors reads it. ReDim without Preserve
    ''' sizes the array from extreuLongRAM for the node's model and version and zeroes it, so any
    ''' slot not written stays 0. Index 0 is never written, because idxV starts at 1.
    ''' </summary>
    Public Sub emplenaValors()

        ReDim Valors(extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))

        idxV = 1
        ' Inicialització dels Controls


        'info aparells de mesura
        emplenaValorsTB(UCHist.TBHist1.Text, UCMTRL1.UCParam1)
        ' TBHist2 and TBHist3 both use UCParam2 scaling, matching the constants UCHist takes in
        ' selExtremsSegonsGama.
        emplenaValorsTB(UCHist.TBHist2.Text, UCMTRL1.UCParam2)
        emplenaValorsTB(UCHist.TBHist3.Text, UCMTRL1.UCParam2)
        emplenaValorsTB(UCHist.TBHist4.Text, UCMTRL1.UCParam3)

        'Info Val420
        If es420(NodeActiu) = True Then
            ' Only the quantity selected in CMBSel420 takes its values from the 4 mA and 20 mA
            ' text boxes. The other two are rewritten from the pairs AplicaValors last read,
            ' converted to display form and packed again.
            If UC420.CMBSel420.SelectedIndex = 0 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
                ' vFlagLlC gets 14, 13 or 11 for selection 0, 1 or 2; with none selected it keeps
                ' the value last read.
                vFlagLlC = 14
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vV4mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vV20mA, UCMTRL1.UCParam1), UCMTRL1.UCParam1)
            End If

            If UC420.CMBSel420.SelectedIndex = 1 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
                vFlagLlC = 13
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam2), UCMTRL1.UCParam2)

            End If

            If UC420.CMBSel420.SelectedIndex = 2 Then
                emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
                emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)
                vFlagLlC = 11
            Else
                emplenaValorsTB(AdaptaValorsVisualitzacio(vCC4mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)
                emplenaValorsTB(AdaptaValorsVisualitzacio(vCC20mA, UCMTRL1.UCParam3), UCMTRL1.UCParam3)

            End If
            Valors(idxV) = vFlagLlC


            'Info Val420
            '####################################################################
            idxV = idxV + 1
        End If


        ' The node byte comes from txtNode's text and is converted on assignment under Option
        ' Strict Off.
        Valors(idxV) = UCInfoGral.txtNode.Text
        idxV = idxV + 1

        ' Display byte: language index in bits 0-1, lock index * 4, screen index * 8, and &H80
        ' when CBInf7 is unticked; AplicaValors reverses this. For example, language 1, lock 1,
        ' screen 3 and CBInf7 unticked give 1 Or 4 Or 24 Or 128 = 157.
        Valors(idxV) = 0
        Valors(idxV) = Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * 4)

        '22032011
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * 8)

        If UCInfoGral.CBInf7.Checked = False Then
            Valors(idxV) = Valors(idxV) Or &H80
        End If

        idxV = idxV + 1

        ' Refresh byte: CMBRefresc index * 4 and, on 4-20 mA models, CMBSel420 index * 16. For
        ' example, refresh 1 and selection 2 give 4 Or 32 = 36.
        Valors(idxV) = 0
        'Sessió webmaster, refresc de pantalla a la part positiva
        Valors(idxV) = Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * 4)

        If es420(NodeActiu) = True Then
            Valors(idxV) = Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * &H10&)
        End If

        idxV = idxV + 1

        If NumReles(NodeActiu) > 0 Then
            ' emplenaValorsTB_TMR runs first, in the place where AplicaValors reads the four timer
            ' bytes of the relay.
            emplenaValorsTB_TMR(UCTRL1, True)

            ' First configuration byte: CMBMDet index in bit 0, CMBGDet index * 2, CMBMRep index *
            ' 8, CMBGRep index * 16, and the UcStR combos at &H40 and &H80. For example, indices
            ' 1, 2, 0, 1, 0, 1 give 1 Or 4 Or 16 Or 128 = 149.
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * &H10&)



            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * &H40&)
            Valors(idxV) = Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * &H80&)

            idxV = idxV + 1

            ' Second configuration byte: &H1 when no limit is ticked, plus each MASC bit for an
            ' unticked box. For example, with only UCParam1 max ticked, the byte is &H4 Or &H8 Or
            ' &H10 Or &H20 = &H3C.
            Valors(idxV) = 0

            If algunParamActiu(1) = False Then Valors(idxV) = Valors(idxV) Or &H1&


            If UCMTRL1.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2&
            If UCMTRL1.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4&

            If UCMTRL1.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8&
            If UCMTRL1.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10&

            If UCMTRL1.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20&

            idxV = idxV + 1

            ' Ten threshold values follow in the order AplicaValors reads the pairs. UCParam1
            ' gives max detect, max reset, min detect and min reset, UCParam2 the same four, and
            ' UCParam3 max detect and max reset.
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

        ' Relays 2 and 3 repeat the relay 1 packing with their own controls, and only when
        ' NumReles is large enough.
        If NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(UCTRL2, True)


            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * &H10&)


            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * &H40&)
            Valors(idxV) = Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * &H80&)
            idxV = idxV + 1

            Valors(idxV) = 0

            If algunParamActiu(2) = False Then Valors(idxV) = Valors(idxV) Or &H1&

            If UCMTRL2.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2&
            If UCMTRL2.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4&

            If UCMTRL2.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8&
            If UCMTRL2.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10&

            If UCMTRL2.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20&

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

        If NumReles(NodeActiu) > 2 Then

            emplenaValorsTB_TMR(UCTRL3, True)


            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMDet.SelectedIndex)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * 2)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * &H10&)



            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * &H40&)
            Valors(idxV) = Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * &H80&)

            idxV = idxV + 1

            Valors(idxV) = 0

            If algunParamActiu(3) = False Then Valors(idxV) = Valors(idxV) Or &H1&

            If UCMTRL3.UCParam1.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H2&
            If UCMTRL3.UCParam1.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H4&

            If UCMTRL3.UCParam2.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H8&
            If UCMTRL3.UCParam2.CBMin.Checked = False Then Valors(idxV) = Valors(idxV) Or &H10&

            If UCMTRL3.UCParam3.CBMax.Checked = False Then Valors(idxV) = Valors(idxV) Or &H20&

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
    ''' Sets menu state from the node's fPresent. State 6 disables saving, file recovery, editing
    ''' and sending. State 4 disables reading from the device, sending and the inspector. Other
    ''' states enable them.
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
    ''' Disables the three top menus during communication; controlMenusDev enables them again
    ''' afterwards.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False

    End Sub
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)

        Dim iRetCom As Integer
        Dim nRet As MsgBoxResult
        Dim ua As Integer

        ' advice True first offers to save unsaved changes. Cancel, or a save that leaves fSalvat
        ' False, stops before any communication starts.
        If advice = True Then
            If fSalvat(NodeActiu) = False Then
                nRet = MsgBox(Idiomes.msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
                If nRet = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                If nRet = MsgBoxResult.Yes Then
                    saveSpecificFile(FileName)
                    If fSalvat(NodeActiu) = False Then Exit Sub
                End If
            End If
        End If

        'Deshabilita controls d'entrada a la pantalla
        Me.Cursor = Cursors.WaitCursor

        ' Input on the main form and the local menus are disabled before the read, and are
        ' restored at the end on both success and failure.
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()
        'Descarrega les dades de l'aparell
        intents = 0
        Do While intents < 4
            ' Same retry rule as in log: the loop ends on 0 or once intents reaches 4.
            iRetCom = RecuperaDades(False)
            If iRetCom = 0 Then
                'Nosaltres interpretem
                Exit Do
            ElseIf iRetCom = 1 Then
                'PortTancat
            ElseIf iRetCom = 2 Then
                'PortOcupat
            ElseIf iRetCom = 3 Then
                'no resposta
            ElseIf iRetCom = 4 Then
                'no resposta
            ElseIf iRetCom = 5 Then
                'error de checksume
            ElseIf iRetCom = 6 Then
                'error desconegut
            End If
        Loop


        If intents < 4 Then 'Si hi ha hagut resposta
            ' On success the read data open through NouFormulari with state 3, using the model and
            ' version held in modelTmp and versioTmp.
            NouFormulari(3, modelTmp, versioTmp, "", False)
            'Podem mirar fins i tot si el modelTmp es diferent que el node actiu
            'Fins i tot podriem posar un missatge.
        Else
            ' On failure the node goes to state 6 and is marked saved, so closing it later raises
            ' no save prompt for the failed read.
            FileName = msg(18)
            fPresent(NodeActiu) = 6
            fSalvat(NodeActiu) = True
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If

        ' The cursor, input, toolbar and menus are restored on both outcomes.
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        controlBarraEinesDev()
        controlMenusDev()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Validation runs before the confirmation prompt. Either one failing returns before any
    ''' control is disabled or any byte is sent.
    ''' </summary>
    Public Sub sendDadesToDevice()

        Dim iRetCom As Integer
        Dim ua As Integer


        If VerificaNewDades() = False Then


            'Mostrem el MsgBox indicant que n'hi ha, que no es vàlid
            presentaErrorsEdicio(True)
            Exit Sub

        End If


        If MsgBox(Idiomes.msg(121), MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

            Exit Sub

        End If

        Me.Cursor = Cursors.WaitCursor
        fPrincipal.desHabilitaControlsEntrada(True)
        deshabilitaMenuLocal()

        ' emplenaValors runs only after confirmation, so Valors holds exactly what the controls
        ' show at send time.
        emplenaValors()
        intents = 0
        Do While intents < 4
            ' The length sent is the same extreuLongRAM value emplenaValors sized Valors with.
            ' Codes 7 and 8 are named here besides the codes the read loops name.
            iRetCom = EnviaDades(TSVA_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
            If iRetCom = 0 Then
                'Nosaltres interpretem
                Exit Do
            ElseIf iRetCom = 1 Then
                'PortTancat
            ElseIf iRetCom = 2 Then
                'PortOcupat
            ElseIf iRetCom = 3 Then
                'no resposta
            ElseIf iRetCom = 4 Then
                'no resposta
            ElseIf iRetCom = 5 Then
                'error de checksume
            ElseIf iRetCom = 6 Then
                'error desconegut
            ElseIf iRetCom = 7 Then
                'backupError
            ElseIf iRetCom = 8 Then
                'sendError
            End If
        Loop
        If intents < 4 Then
            ' After a successful send the buffer is decoded back into the controls, without
            ' touching txtVersio.
            AplicaValors(False)
        Else
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))
        End If
        Me.Cursor = Cursors.Default
        fPrincipal.desHabilitaControlsEntrada(False)
        controlMenusDev()
        Exit Sub
    End Sub
    ''' <summary>
    ''' str is the target path, or Nothing when called from Save As. savefile returns the path used.
    ''' A Nothing or empty result leaves fSalvat, the caption and the tree node unchanged. Invalid
    ''' data show the errors and nothing is saved.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        Dim channel As String
        If VerificaNewDades() = False Then
            'Mostrem el MsgBox indicant que n'hi ha, que no es vàlid
            presentaErrorsEdicio(True)

        Else
            emplenaValors()
            channel = savefile(str)
            If Not channel = vbNullString Then
                fSalvat(NodeActiu) = True
                FileName = channel
                modTreeViewNode(FileName, NodeActiu)
            End If
        End If
    End Sub
    ''' <summary>
    ''' UCParam1 and UCParam2 have both max and min limits, while UCParam3 has only a max. This
    ''' matches algunParamActiu and the second configuration byte, which has no min flag for
    ''' UCParam3.
    ''' </summary>
    Sub carregaTabMTreball()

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
    ''' Setup run from SVA_Load. Child controls are loaded and translated before the language combo
    ''' is filled and before selExtremsSegonsGama sets the ranges.
    ''' </summary>
    Sub LoadInstancia()

        Dim ua As Integer

        UCInfoGral.carregaUserControl()
        carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, True, UCHist, False, Nothing)
        carregaTabMTreball()

        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)
        UCHist.carregausercontrol()

        canviIdiomaFormulari("SVA", Idioma, NodeActiu)

        TextesCaixes()

        'Carreguem els elements del seu combo
        UCInterf.CMBIdioma.Items.Clear()
        ' The four language items are indexed 0 to 3, the range of the display byte's two language
        ' bits.
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        'Ens cal saber els extremes segons la gama
        selExtremsSegonsGama()

        'Determinem en funció del mode de funcionament i la connexió
        'als aparells, que es pot fer GENERAL en quant a
        'lectura i grabació de dades.

        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            ' Communication is disabled when working offline or while fromLoad is set.
            MnuComm.Enabled = False
        ElseIf fPresent(NodeActiu) = 1 Then
            'A la variable FileName hi ha emmagatemat el nom del fitxer
            'Intentem localitzar-lo
        End If
        ' Models with Q or U at character index 3 also go through ctrlOpAparellCec.
        If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then
            ctrlOpAparellCec(Me)
        End If
        ' Forms open read-only: every tab except TPLog is disabled, and TPLog is usable only when
        ' fPresent is 1, 2 or 3.
        For ua = 0 To TabControl.TabCount - 1
            If (TabControl.TabPages(ua).Name) <> "TPLog" Then
                TabControl.TabPages(ua).Enabled = False
            ElseIf fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                TabControl.TabPages(ua).Enabled = True
            Else
                TabControl.TabPages(ua).Enabled = False
            End If
        Next

        Exit Sub
    End Sub
    ''' <summary>
    ''' Entering edit mode marks the node unsaved and packs the current controls into Valors;
    ''' surtDeEdicio(False) restores the controls from that packed copy. The tabs swap, so the
    ''' editing pages become enabled and TPLog disabled.
    ''' </summary>
    Sub entraEnEdicio()

        Dim ua As Integer

        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True

        fSalvat(NodeActiu) = False
        emplenaValors()
        For ua = 0 To TabControl.TabCount - 1
            If (TabControl.TabPages(ua).Name) <> "TPLog" Then
                TabControl.TabPages(ua).Enabled = True
            Else
                TabControl.TabPages(ua).Enabled = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' aceptat False restores the controls from the copy taken on entry, using AplicaValors, and
    ''' reruns each validation against the restored values. Their results do not change the outcome,
    ''' and this path returns True. aceptat True keeps the edits only if VerificaNewDades passes;
    ''' otherwise it returns False and the form stays in edit mode.
    ''' </summary>
    Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean

        Dim ua As Integer

        Dim bRet As Boolean

        If aceptat = False Then
            AplicaValors(False)
            bRet = UCInfoGral.controlValParametre(1)
            If es420(NodeActiu) = True Then

                Select Case UC420.CMBSel420.SelectedIndex
                    Case Is = 0 'tensio
                        bRet = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
                    Case Is = 1
                        bRet = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
                    Case Is = 2
                        bRet = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
                End Select
            End If

            If NumReles(NodeActiu) > 0 Then
                bRet = UCMTRL1.controlValParametre
                bRet = UCTRL1.controlValParametre(0)
            End If

            If NumReles(NodeActiu) > 1 Then
                bRet = UCMTRL2.controlValParametre
                bRet = UCTRL2.controlValParametre(0)
            End If

            If NumReles(NodeActiu) > 2 Then
                bRet = UCMTRL3.controlValParametre
                bRet = UCTRL3.controlValParametre(0)
            End If


        Else

            '? Cal crear abans un nou conjunt de valors amb una funció
            '? que et verifiqui els canvis 
            If VerificaNewDades() = False Then
                Return False
            End If
        End If

        ' Leaving edit mode disables every tab except TPLog again. TPLog is enabled only for
        ' fPresent 1, 2 or 3, and is otherwise left as it was.
        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False
        For ua = 0 To TabControl.TabCount - 1
            If (TabControl.TabPages(ua).Name) <> "TPLog" Then
                TabControl.TabPages(ua).Enabled = False
            Else
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                    TabControl.TabPages(ua).Enabled = True
                End If
            End If
        Next

        Return True
    End Function
    '############################################
    'CODI DELS MENÚS
    '############################################

    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' recuperarFitxer receives the form type name and the model shown in LblModel.
        recuperarFitxer("SVA", LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        saveSpecificFile(FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
        ' Passes Nothing instead of the current FileName as the target path.
        saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        tanca()
    End Sub
    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' The selection is cleared before TPLog is selected; TabControl_SelectedIndexChanged
        ' returns at once while the index is -1.
        Me.TabControl.SelectedIndex = -1
        Me.TabControl.SelectedTab = Me.TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' Edit mode is entered and left through the entraEnEdicioGeneral and surtDeEdicioGeneral
        ' routines.
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        surtDeEdicioGeneral(False)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' Index -1 occurs when MnuInspector clears the selection, and there is then no SelectedTab
        ' to read.
        If TabControl.SelectedIndex = -1 Then Exit Sub
        tabControlChanges(TabControl)


        ' Opening the timer tab rebuilds each present relay's timer combos, because the limit
        ' check boxes that algunParamActiu reads can have changed on another tab.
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

End Class
