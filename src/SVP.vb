' Editor form for one device node: it decodes a flat byte array (Valors) into per-relay fields and
' child controls, lets the user edit them, and packs the controls back into the same array for
' sending to the device or saving to a file. AplicaValors and emplenaValors mirror each other and
' walk the shared cursor modConstants.idxV through one layout: an optional 420 block, four common
' bytes, then one block per configured relay. Any change to that layout must be made in both.
' State is shared through modConstants arrays indexed by NodeActiu (fPresent, fSalvat, Model,
' NumReles, Gama), and flag bytes are split through Dec2Bin and the bit1 to bit128 values read
' after it. Device exchanges (log, retrieve, send) repeat their call while the shared intents
' counter is below 4. Edit mode is entered through entraEnEdicio and left through surtDeEdicio,
' whose cancel path restores the snapshot that entraEnEdicio packed.
Option Strict Off
Option Explicit On
Public Class SVP
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

#Region "Variables de Context"

	''' <summary>
	''' Passed as the first argument of EnviaDades in sendDadesToDevice, together with the RAM
	''' length from General.extreuLongRAM, which is the same length emplenaValors uses to size
	''' Valors.
	''' </summary>
	Public Const TSVP_TX As Integer = 700
	
	''' <summary>
	''' Byte that AplicaValors reads right after the two interface bytes and that emplenaValors
	''' writes back unchanged at the same position; no control on this form edits it, so it passes
	''' through a read, edit and write cycle untouched.
	''' </summary>
	Dim vMagVar As Byte
	
	'************************************************************************
	'************************************************************************
	' VARIABLES I CONSTANTS PER A LA INFORMACIO DE CANVIS DE VALORS
	'************************************************************************
	'************************************************************************

	'VALORS DE CONFIGURACIO PER A LA FUNCIO "4/20mA"
	Public vVFF4mA As String
	''' <summary>
	''' Each 4/20mA value is held as a String built by AgrupaHexValues plus the two bytes it came
	''' from. AplicaValors stores the first byte in the _2 field and the second in _1, and passes
	''' them to AgrupaHexValues as (_2, _1). Only the String forms are used again when packing.
	''' </summary>
	Dim vVFF4mA_1 As Byte
	Dim vVFF4mA_2 As Byte
	Public vVFF20mA As String
	Dim vVFF20mA_1 As Byte
	Dim vVFF20mA_2 As Byte
	Public vF4mA As String
	Dim vF4mA_1 As Byte
	Dim vF4mA_2 As Byte
	Public vF20mA As String
	Dim vF20mA_1 As Byte
	Dim vF20mA_2 As Byte
	Public vDFF4mA As String
	Dim vDFF4mA_1 As Byte
	Dim vDFF4mA_2 As Byte
	Public vDFF20mA As String
	Dim vDFF20mA_1 As Byte
	Dim vDFF20mA_2 As Byte
	Public vVFN4mA As String
	Dim vVFN4mA_1 As Byte
	Dim vVFN4mA_2 As Byte
	Public vVFN20mA As String
	Dim vVFN20mA_1 As Byte
	Dim vVFN20mA_2 As Byte
	Public vDFN4mA As String
	Dim vDFN4mA_1 As Byte
	Dim vDFN4mA_2 As Byte
	Public vDFN20mA As String
	Dim vDFN20mA_1 As Byte
	Dim vDFN20mA_2 As Byte
	''' <summary>
	''' Last byte of the 420 block. AplicaValors reads it raw; emplenaValors overwrites it with 14,
	''' 13, 11 or 7 according to the selected 4/20mA function before storing it back.
	''' </summary>
	Dim vFlagLlC As Byte
	
	'VALORS DE MODE TREBALL, CONTROL TEMPS I BORNES DEL RELE 1
	Public vDetRetardadaR1 As Boolean
	''' <summary>
	''' Set to Not bit1 and Not bit8 of the relay's first config byte, and passed to
	''' General.TextesCaixesTempoRi and the two timer analysis helpers each time the timer tab is
	''' rebuilt.
	''' </summary>
	Public vRepRetardadaR1 As Boolean
	Public vTempDetecR1 As String
	''' <summary>
	''' The timer bytes are read from Valors in the order _2 then _1, like every other pair in this
	''' class.
	''' </summary>
	Public vTempDetecR1_1 As Byte
	Public vTempDetecR1_2 As Byte
	Public vTempReposR1 As String
	Public vTempReposR1_1 As Byte
	Public vTempReposR1_2 As Byte
	''' <summary>
	''' Relay 1 thresholds: a detection and a reset value for each limit, each as a String plus its
	''' two bytes. As AplicaValors shows, VFF maps to UCParam1, VFN to UCParam2, F to UCParam3, DFF
	''' to UCParam4 and DFN to UCParam5.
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
	Private vVFNMaxDetR1 As String
	Private vVFNMaxDetR1_1 As Byte
	Private vVFNMaxDetR1_2 As Byte
	Private vVFNMaxRepR1 As String
	Private vVFNMaxRepR1_1 As Byte
	Private vVFNMaxRepR1_2 As Byte
	Private vVFNMinDetR1 As String
	Private vVFNMinDetR1_1 As Byte
	Private vVFNMinDetR1_2 As Byte
	Private vVFNMinRepR1 As String
	Private vVFNMinRepR1_1 As Byte
	Private vVFNMinRepR1_2 As Byte
	Private vDFFDetR1 As String
	Private vDFFDetR1_1 As Byte
	Private vDFFDetR1_2 As Byte
	Private vDFFRepR1 As String
	Private vDFFRepR1_1 As Byte
	Private vDFFRepR1_2 As Byte
	Private vDFNDetR1 As String
	Private vDFNDetR1_1 As Byte
	Private vDFNDetR1_2 As Byte
	Private vDFNRepR1 As String
	Private vDFNRepR1_1 As Byte
	Private vDFNRepR1_2 As Byte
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
	
	'VALORS DE MODE TREBALL, CONTROL TEMPS I BORNES DEL RELE 2
	Public vDetRetardadaR2 As Boolean
	''' <summary>
	''' Relay 2 fields follow exactly the pattern and control mapping of relay 1.
	''' </summary>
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
	Private vVFNMaxDetR2 As String
	Private vVFNMaxDetR2_1 As Byte
	Private vVFNMaxDetR2_2 As Byte
	Private vVFNMaxRepR2 As String
	Private vVFNMaxRepR2_1 As Byte
	Private vVFNMaxRepR2_2 As Byte
	Private vVFNMinDetR2 As String
	Private vVFNMinDetR2_1 As Byte
	Private vVFNMinDetR2_2 As Byte
	Private vVFNMinRepR2 As String
	Private vVFNMinRepR2_1 As Byte
	Private vVFNMinRepR2_2 As Byte
	Private vDFFDetR2 As String
	Private vDFFDetR2_1 As Byte
	Private vDFFDetR2_2 As Byte
	Private vDFFRepR2 As String
	Private vDFFRepR2_1 As Byte
	Private vDFFRepR2_2 As Byte
	Public vDFNDetR2 As String
	Private vDFNDetR2_1 As Byte
	Private vDFNDetR2_2 As Byte
	Private vDFNRepR2 As String
	Private vDFNRepR2_1 As Byte
	Private vDFNRepR2_2 As Byte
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
	
	'VALORS DE MODE TREBALL, CONTROL TEMPS I BORNES DEL RELE 3
	Public vDetRetardadaR3 As Boolean
	''' <summary>
	''' Relay 3 fields follow exactly the pattern and control mapping of relay 1.
	''' </summary>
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
	Private vVFNMaxDetR3 As String
	Private vVFNMaxDetR3_1 As Byte
	Private vVFNMaxDetR3_2 As Byte
	Private vVFNMaxRepR3 As String
	Private vVFNMaxRepR3_1 As Byte
	Private vVFNMaxRepR3_2 As Byte
	Private vVFNMinDetR3 As String
	Private vVFNMinDetR3_1 As Byte
	Private vVFNMinDetR3_2 As Byte
	Private vVFNMinRepR3 As String
	Private vVFNMinRepR3_1 As Byte
	Private vVFNMinRepR3_2 As Byte
	Private vDFFDetR3 As String
	Private vDFFDetR3_1 As Byte
	Private vDFFDetR3_2 As Byte
	Private vDFFRepR3 As String
	Private vDFFRepR3_1 As Byte
	Private vDFFRepR3_2 As Byte
	Private vDFNDetR3 As String
	Private vDFNDetR3_1 As Byte
	Private vDFNDetR3_2 As Byte
	Private vDFNRepR3 As String
	Private vDFNRepR3_1 As Byte
	Private vDFNRepR3_2 As Byte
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
	
#Region "Constants de l'estat"
	' Masc Estat R1
	Public Const MASC_MAX_TENSIO_FF As Integer = 2 ' 00000010 -3
	''' <summary>
	''' Each NOT_ constant is the bitwise complement of its mask (Not 2 is -3 for an Integer in
	''' two's complement). So value And NOT_MASC clears only that bit, while value Or MASC sets it.
	''' </summary>
	Public Const NOT_MASC_MAX_TENSIO_FF As Integer = -3 ' Complementari de 2
	
	Public Const MASC_MIN_TENSIO_FF As Integer = 4 ' 00000100 -5
	Public Const NOT_MASC_MIN_TENSIO_FF As Integer = -5 ' Complementari de 4
	
	Public Const MASC_MAX_FREQ As Integer = 8 ' 00001000 -9
	Public Const NOT_MASC_MAX_FREQ As Integer = -9 ' Complementari de 8
	
	Public Const MASC_MIN_FREQ As Integer = 16 ' 00010000 -17
	Public Const NOT_MASC_MIN_FREQ As Integer = -17 ' Complementari de 16
	
	Public Const MASC_MAX_DESEQ_FF As Integer = 32 ' 00100000 -33
	Public Const NOT_MASC_MAX_DESEQ_FF As Integer = -33 ' Complementari de 32
	
	Public Const MASC_MAX_DESEQ_FN As Integer = 64 ' 01000000 -65
	Public Const NOT_MASC_MAX_DESEQ_FN As Integer = -65 ' Complementari de 64
	
	' Masc Estat R2 i R3
	Public Const MASC_MAX_TENSIO_FN As Integer = 128 ' 10000000 -129
	''' <summary>
	''' The value 128 is also used by emplenaValors as the CBInf7 flag in bit 7 of the interface
	''' byte, and as the multiplier that puts the ST-R selection into bit 7 of each relay's first
	''' config byte.
	''' </summary>
	Public Const NOT_MASC_MAX_TENSIO_FN As Integer = -129 ' Complementari de 128
	
	''' <summary>
	''' MASC_MIN_TENSIO_FN shares the value 2 with MASC_MAX_TENSIO_FF, and MASC_SEQ shares 4 with
	''' MASC_MIN_TENSIO_FF, so each mask only has meaning against the particular byte it is applied
	''' to.
	''' </summary>
	Public Const MASC_MIN_TENSIO_FN As Integer = 2 ' 00000010 -3
	Public Const NOT_MASC_MIN_TENSIO_FN As Integer = -3 ' Complementari de 2
	
	' Masc Estat R1, R2 i R3
	Public Const MASC_SEQ As Integer = 4 ' 00000100 -5
	Public Const NOT_MASC_SEQ As Integer = -5 ' Complementari de 4
#End Region
#End Region

#Region "Propietats de la instancia del dispositiu (formulari)"
	Dim sFileName As String
	''' <summary>
	''' Form caption captured in SVP_Load before FileName is first assigned; every title the
	''' FileName setter builds starts from it.
	''' </summary>
	Private originalName As String
	
	Public Property FileName() As String
		Get
			FileName = sFileName
		End Get
		Set(ByVal Value As String)
			Dim idMText As String 'Variable per guardar el missatge de la barra del node de l'arbre
			Dim FileTitle As String ' Variable de gestió de noms dels fitxers
			' Actualitzem la variable interna
			sFileName = Value
			' Canviem el text de la barra de títol
			idMText = (modConstants.NodeActiu + 1).ToString()
			' NodeActiu is zero-based, while the title shows it one-based and padded to two
			' digits: NodeActiu 4 gives "05:" and NodeActiu 11 gives "12:".
			If (modConstants.NodeActiu + 1) < 10 Then idMText = "0" & idMText
			idMText = idMText & ":"
			' An empty or all-blank name shows the generic text Idiomes.msg(16) after the node
			' prefix instead of a file title.
			If Trim(sFileName) = "" Then
				Me.Text = originalName & " - " & idMText & Idiomes.msg(16)
			Else
				' Backslashes are swapped for the platform separator only to locate the last
				' separator. Because one character replaces one, that position is also valid in
				' the unmodified sFileName. For "dades\node.svp" this first Mid yields "node.svp".
				FileTitle = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
				' The second Mid keeps Len minus 4 characters and so drops the last four:
				' "node.svp" becomes "node". A base name shorter than four characters gives Mid a
				' negative length, which raises an exception.
				FileTitle = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(FileTitle) - 4)
				Me.Text = originalName & " - " & idMText & FileTitle
			End If
		End Set
	End Property
#End Region
#Region "Controls Methods"
    ''' <summary>
    ''' Returns True when any limit checkbox, or the activation box CBAct, of the given relay's
    ''' work-mode control is checked. UCParam4 and UCParam5 are tested only on CBMax because
    ''' carregaTabMTreball gives them no minimum. Any nRele other than 1, 2 or 3 returns False.
    ''' emplenaValors stores the negation of this result as bit 0 of the relay's second config byte,
    ''' and the timer helpers receive it as an argument.
    ''' </summary>
    Function algunParamActiu(ByVal nRele As Integer) As Boolean
        Dim retValue As Boolean ' Variable a retornar
        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMin.Checked = True Or UCMTRL1.UCParam1.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL1.UCParam2.CBMin.Checked = True Or UCMTRL1.UCParam2.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL1.UCParam3.CBMin.Checked = True Or UCMTRL1.UCParam3.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL1.UCParam4.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL1.UCParam5.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL1.UCParamCB.CBAct.Checked = True Then
                    retValue = True
                End If
            Case 2
                If UCMTRL2.UCParam1.CBMin.Checked = True Or UCMTRL2.UCParam1.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL2.UCParam2.CBMin.Checked = True Or UCMTRL2.UCParam2.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL2.UCParam3.CBMin.Checked = True Or UCMTRL2.UCParam3.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL2.UCParam4.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL2.UCParam5.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL2.UCParamCB.CBAct.Checked = True Then
                    retValue = True
                End If
            Case 3
                If UCMTRL3.UCParam1.CBMin.Checked = True Or UCMTRL3.UCParam1.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL3.UCParam2.CBMin.Checked = True Or UCMTRL3.UCParam2.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL3.UCParam3.CBMin.Checked = True Or UCMTRL3.UCParam3.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL3.UCParam4.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL3.UCParam5.CBMax.Checked = True Then
                    retValue = True
                End If
                If UCMTRL3.UCParamCB.CBAct.Checked = True Then
                    retValue = True
                End If
        End Select
        algunParamActiu = retValue ' Retorn de la funcio
    End Function
#End Region

	''' <summary>
	''' Order matters here: originalName has to capture the designer caption before FileName is
	''' written, because the FileName setter rebuilds Me.Text from it.
	''' </summary>
	Private Sub SVP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Variable de gestió de noms dels fitxers
		originalName = Me.Text
		' Assigning the property rather than sFileName makes the setter write the initial title,
		' for example the caption, " - 01:" and Idiomes.msg(16) for the first node.
		FileName = ""
		' Adapto la instància nova de la pantalla a la resolució de la pantalla on es mostra
		modCtrlSize.adaptaSizeScreenForm(Me, False)
		LoadInstancia()
		' The tab icons come from the main form's shared image list; indexes 0 to 3 follow the
		' page order TPGral, TPMTreball, TPTimer, TPLog.
		TabControl.ImageList = Inici.fPrincipal.TPagImageList
		TPGral.ImageIndex = 0
		TPMTreball.ImageIndex = 1
		TPTimer.ImageIndex = 2
		TPLog.ImageIndex = 3
	End Sub

	''' <summary>
	''' Two checks run before the form closes: first the inspector log (UCLog.saved), then the
	''' device data (fSalvat for the active node). A Cancel answer to either prompt sets e.Cancel
	''' and stops. A Yes whose save leaves fSalvat False also cancels, so the close only goes ahead
	''' once the data is saved or the user has chosen to drop it.
	''' </summary>
	Private Sub SVP_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Adaptacio control tancar LogDades
		Dim response As MsgBoxResult
		Dim NodeBo As Integer
		
		' Abans de tancar comprovem que el log esta desat
		If UCLog.saved = False Then
			' Cancel keeps the form open, Yes writes the log through UCLog.gravaLog, and No
			' continues without writing it.
			response = MsgBox(Idiomes.msg(149) & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel, Idiomes.msg(114))
			If response = MsgBoxResult.Cancel Then
				e.Cancel = True
				Exit Sub
			End If
			If response = MsgBoxResult.Yes Then
				UCLog.gravaLog()
			End If
		End If
		' -----
		If saveAllFiles = 1 Then
			' saveAllFiles 1 forces a Yes and 2 forces a No without any prompt; any other value
			' falls through to the per-form prompt.
			response = MsgBoxResult.Yes
		ElseIf saveAllFiles = 2 Then 
			response = MsgBoxResult.No
		Else 
			' Abans de tancar comprovem que el formulari esta desat
			If fSalvat(NodeActiu) = False Then
				' When the data is already saved no prompt appears and response keeps whatever the
				' log prompt left. That is harmless, because the save step below only acts while
				' fSalvat is False.
				response = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
			End If
			If response = MsgBoxResult.Cancel Then
				e.Cancel = True
				Exit Sub
			End If
		End If
		' saveSpecificFile leaves fSalvat False when validation fails or no file is written, and
		' that is read here as a reason to keep the form open.
		If fSalvat(NodeActiu) = False Then
			If response = MsgBoxResult.Yes Then
				saveSpecificFile(Me.FileName)
				If fSalvat(NodeActiu) = False Then
					e.Cancel = True
					Exit Sub
				End If
			End If
		End If
		' Salvem el node que tanca i netegem les variables corresponents
		NodeBo = modConstants.NodeActiu
		' NodeActiu is copied first, so eraseTreeViewNode receives the node that was active when
		' closing began, whatever General.remFormulari does to the shared value.
		General.remFormulari()
		General.eraseTreeViewNode(NodeBo)
		' -----
    End Sub
	
	''' <summary>
	''' Sets the display decimals (nDec), the cteIng factor and the vMin/vMax bounds of every
	''' relay's parameter controls from the node's range. Gama holds the model string from character
	''' 9 on, written by AplicaValors; for the model SVP93A301400 that is "400", which selects Case
	''' 400. Only UCParam1 and UCParam2 vary with the range. A range not listed leaves those two
	''' unchanged, and a non-numeric Gama makes CInt throw.
	''' </summary>
	Public Sub selExtremsSegonsGama()
		Dim Gama As Integer
		
		Gama = CInt(modConstants.Gama(modConstants.NodeActiu))
		Select Case Gama
			' Case 110 is the only range that gives UCParam2 one decimal and a cteIng ten times
			' that of UCParam1 (2320 against 232). Every other range uses nDec 0 and the same
			' cteIng for both.
			Case 110
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 232
				UCMTRL1.UCParam1.vMax = 147
				UCMTRL1.UCParam1.vMin = 90
				UCMTRL1.UCParam2.nDec = 1
				UCMTRL1.UCParam2.cteIng = 2320
				UCMTRL1.UCParam2.vMax = 848
				UCMTRL1.UCParam2.vMin = 520
				' In every case relays 2 and 3 get exactly the values of relay 1, which is why
				' log() can format readings for any relay through UCMTRL1's controls.
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 232
				UCMTRL2.UCParam1.vMax = 147
				UCMTRL2.UCParam1.vMin = 90
				UCMTRL2.UCParam2.nDec = 1
				UCMTRL2.UCParam2.cteIng = 2320
				UCMTRL2.UCParam2.vMax = 848
				UCMTRL2.UCParam2.vMin = 520
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 232
				UCMTRL3.UCParam1.vMax = 147
				UCMTRL3.UCParam1.vMin = 90
				UCMTRL3.UCParam2.nDec = 1
				UCMTRL3.UCParam2.cteIng = 2320
				UCMTRL3.UCParam2.vMax = 848
				UCMTRL3.UCParam2.vMin = 520
			Case 230
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 456
				UCMTRL1.UCParam1.vMax = 283
				UCMTRL1.UCParam1.vMin = 180
				UCMTRL1.UCParam2.nDec = 0
				UCMTRL1.UCParam2.cteIng = 456
				UCMTRL1.UCParam2.vMax = 163
				UCMTRL1.UCParam2.vMin = 104
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 456
				UCMTRL2.UCParam1.vMax = 283
				UCMTRL2.UCParam1.vMin = 180
				UCMTRL2.UCParam2.nDec = 0
				UCMTRL2.UCParam2.cteIng = 456
				UCMTRL2.UCParam2.vMax = 163
				UCMTRL2.UCParam2.vMin = 104
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 456
				UCMTRL3.UCParam1.vMax = 283
				UCMTRL3.UCParam1.vMin = 180
				UCMTRL3.UCParam2.nDec = 0
				UCMTRL3.UCParam2.cteIng = 456
				UCMTRL3.UCParam2.vMax = 163
				UCMTRL3.UCParam2.vMin = 104
			Case 400
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 784
				UCMTRL1.UCParam1.vMax = 490
				UCMTRL1.UCParam1.vMin = 312
				UCMTRL1.UCParam2.nDec = 0
				UCMTRL1.UCParam2.cteIng = 784
				UCMTRL1.UCParam2.vMax = 283
				UCMTRL1.UCParam2.vMin = 180
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 784
				UCMTRL2.UCParam1.vMax = 490
				UCMTRL2.UCParam1.vMin = 312
				UCMTRL2.UCParam2.nDec = 0
				UCMTRL2.UCParam2.cteIng = 784
				UCMTRL2.UCParam2.vMax = 283
				UCMTRL2.UCParam2.vMin = 180
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 784
				UCMTRL3.UCParam1.vMax = 490
				UCMTRL3.UCParam1.vMin = 312
				UCMTRL3.UCParam2.nDec = 0
				UCMTRL3.UCParam2.cteIng = 784
				UCMTRL3.UCParam2.vMax = 283
				UCMTRL3.UCParam2.vMin = 180
			Case 440
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 832
				UCMTRL1.UCParam1.vMax = 519
				UCMTRL1.UCParam1.vMin = 361
				UCMTRL1.UCParam2.nDec = 0
				UCMTRL1.UCParam2.cteIng = 832
				UCMTRL1.UCParam2.vMax = 300
				UCMTRL1.UCParam2.vMin = 208
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 832
				UCMTRL2.UCParam1.vMax = 519
				UCMTRL2.UCParam1.vMin = 361
				UCMTRL2.UCParam2.nDec = 0
				UCMTRL2.UCParam2.cteIng = 832
				UCMTRL2.UCParam2.vMax = 300
				UCMTRL2.UCParam2.vMin = 208
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 832
				UCMTRL3.UCParam1.vMax = 519
				UCMTRL3.UCParam1.vMin = 361
				UCMTRL3.UCParam2.nDec = 0
				UCMTRL3.UCParam2.cteIng = 832
				UCMTRL3.UCParam2.vMax = 300
				UCMTRL3.UCParam2.vMin = 208
			Case 500
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 952
				UCMTRL1.UCParam1.vMax = 590
				UCMTRL1.UCParam1.vMin = 394
				UCMTRL1.UCParam2.nDec = 0
				UCMTRL1.UCParam2.cteIng = 952
				UCMTRL1.UCParam2.vMax = 341
				UCMTRL1.UCParam2.vMin = 227
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 952
				UCMTRL2.UCParam1.vMax = 590
				UCMTRL2.UCParam1.vMin = 394
				UCMTRL2.UCParam2.nDec = 0
				UCMTRL2.UCParam2.cteIng = 952
				UCMTRL2.UCParam2.vMax = 341
				UCMTRL2.UCParam2.vMin = 227
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 952
				UCMTRL3.UCParam1.vMax = 590
				UCMTRL3.UCParam1.vMin = 394
				UCMTRL3.UCParam2.nDec = 0
				UCMTRL3.UCParam2.cteIng = 952
				UCMTRL3.UCParam2.vMax = 341
				UCMTRL3.UCParam2.vMin = 227
			Case 690
				' Valors de MAG, Rles, Estat i Comptador de R1 i R2 segons Gama
				UCMTRL1.UCParam1.nDec = 0
				UCMTRL1.UCParam1.cteIng = 1320
				UCMTRL1.UCParam1.vMax = 814
				UCMTRL1.UCParam1.vMin = 566
				UCMTRL1.UCParam2.nDec = 0
				UCMTRL1.UCParam2.cteIng = 1320
				UCMTRL1.UCParam2.vMax = 470
				UCMTRL1.UCParam2.vMin = 327
				UCMTRL2.UCParam1.nDec = 0
				UCMTRL2.UCParam1.cteIng = 1320
				UCMTRL2.UCParam1.vMax = 814
				UCMTRL2.UCParam1.vMin = 566
				UCMTRL2.UCParam2.nDec = 0
				UCMTRL2.UCParam2.cteIng = 1320
				UCMTRL2.UCParam2.vMax = 470
				UCMTRL2.UCParam2.vMin = 327
				UCMTRL3.UCParam1.nDec = 0
				UCMTRL3.UCParam1.cteIng = 1320
				UCMTRL3.UCParam1.vMax = 814
				UCMTRL3.UCParam1.vMin = 566
				UCMTRL3.UCParam2.nDec = 0
				UCMTRL3.UCParam2.cteIng = 1320
				UCMTRL3.UCParam2.vMax = 470
				UCMTRL3.UCParam2.vMin = 327
		End Select
		' Valors de la resta de Rles, Estat, Temps i Comptador
		UCMTRL1.UCParam3.nDec = 1
		' With Option Strict Off the quoted strings below are converted implicitly to the type of
		' vMax and vMin. UCParam3 gets nDec 1, cteIng 3200 and bounds 430 to 700; UCParam4 and
		' UCParam5 get nDec 1, cteIng 1000 and bounds 0 to 1000.
		UCMTRL1.UCParam3.cteIng = 3200
		UCMTRL1.UCParam3.vMax = "700"
		UCMTRL1.UCParam3.vMin = "430"
		UCMTRL1.UCParam4.nDec = 1
		UCMTRL1.UCParam4.cteIng = 1000
		UCMTRL1.UCParam4.vMax = "1000"
		UCMTRL1.UCParam4.vMin = "0"
		UCMTRL1.UCParam5.nDec = 1
		UCMTRL1.UCParam5.cteIng = 1000
		UCMTRL1.UCParam5.vMax = "1000"
		UCMTRL1.UCParam5.vMin = "0"
		
		UCMTRL2.UCParam3.nDec = 1
		UCMTRL2.UCParam3.cteIng = 3200
		UCMTRL2.UCParam3.vMax = "700"
		UCMTRL2.UCParam3.vMin = "430"
		UCMTRL2.UCParam4.nDec = 1
		UCMTRL2.UCParam4.cteIng = 1000
		UCMTRL2.UCParam4.vMax = "1000"
		UCMTRL2.UCParam4.vMin = "0"
		UCMTRL2.UCParam5.nDec = 1
		UCMTRL2.UCParam5.cteIng = 1000
		UCMTRL2.UCParam5.vMax = "1000"
		UCMTRL2.UCParam5.vMin = "0"
		
		UCMTRL3.UCParam3.nDec = 1
		UCMTRL3.UCParam3.cteIng = 3200
		UCMTRL3.UCParam3.vMax = "700"
		UCMTRL3.UCParam3.vMin = "430"
		UCMTRL3.UCParam4.nDec = 1
		UCMTRL3.UCParam4.cteIng = 1000
		UCMTRL3.UCParam4.vMax = "1000"
		UCMTRL3.UCParam4.vMin = "0"
		UCMTRL3.UCParam5.nDec = 1
		UCMTRL3.UCParam5.cteIng = 1000
		UCMTRL3.UCParam5.vMax = "1000"
		UCMTRL3.UCParam5.vMin = "0"
	End Sub
	
	''' <summary>
	''' Reads the device log through LogDades and fills UCDisplay. ValorsLog is walked from index 1,
	''' mostly in two-byte pairs; each pair goes to AgrupaHexValues lower index first and is then
	''' scaled for display by AdaptaValorsVisualitzacio with one of relay 1's parameter controls.
	''' The layout is: nine general pairs, nine per-relay voltage pairs only for SVP93A301400, a
	''' sequence byte, three per-relay flag bytes for that same model, and a status byte. On failure
	''' the node becomes fitxerCanviDispositiu and polling stops.
	''' </summary>
	Public Sub log()
		Dim intVBajo1 As Integer
		Dim intVAlto1 As Integer
		Dim intVBajo2 As Integer
		Dim intVAlto2 As Integer
		Dim intVBajo3 As Integer
		Dim intVAlto3 As Integer
		Dim intVBajo4 As Integer
		Dim intVAlto4 As Integer
		Dim intVBajo5 As Integer
		Dim intVAlto5 As Integer
		Dim intVBajo6 As Integer
		Dim intVAlto6 As Integer
		Dim intVBajo7 As Integer
		Dim intVAlto7 As Integer
		Dim intVBajo8 As Integer
		Dim intVAlto8 As Integer
		Dim intVBajo9 As Integer
		Dim intVAlto9 As Integer
		' Read cursor into ValorsLog: it starts at 1 and advances by 2 for each pair and by 1 for
		' each single byte.
		Dim idxVL As Integer
		
		' The loop ends when LogDades returns 0 or once intents is 4 or more. Nothing in this
		' method changes intents, so leaving the loop after repeated failures depends on the
		' shared counter being raised during the LogDades call.
		intents = 0
		Do While intents < 4
			Select Case LogDades()
				Case 0
					Exit Do
				' The error Case branches are empty, so any non-zero result, listed or not, just
				' repeats the call.
				Case chQu.contCheck.errorOfset
					
				Case chQu.contCheck.errorLength
					
				Case chQu.contCheck.errorRAM
					
				Case chQu.contCheck.errorCheckSum16
					
				Case chQu.contCheck.errorCheckSum8
					
				Case chQu.contCheck.errorRES
					
			End Select
		Loop 
		' intents still below 4 is the only success test after the loop.
		If intents < 4 Then
			idxVL = 1
			' Assignacio valor tensio feble
			UCDisplay.TBVal03.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam1))
			' Assignacio valor desequilibri feble
			idxVL = idxVL + 2
			' The general pairs fill the boxes in the order 03, 02, 01, 07, 05, 06, 04, 08, 09
			' rather than numeric order. TBVal02 is scaled with UCParam1, like TBVal03 and
			' TBVal01.
			UCDisplay.TBVal02.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam1))
			' Assignacio valor tensio forta
			idxVL = idxVL + 2
			UCDisplay.TBVal01.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam1))
			' Assignacio valor durada desequilibri feble
			idxVL = idxVL + 2
			' Pair 7-8 is scaled with UCParam4; pairs 9-14 use UCParam2, pair 15-16 UCParam5 and
			' pair 17-18 UCParam3.
			UCDisplay.TBVal07.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam4))
			' Assignacio valor tensio max neutre
			idxVL = idxVL + 2
			UCDisplay.TBVal05.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam2))
			' Assignacio valor tensio min neutre
			idxVL = idxVL + 2
			UCDisplay.TBVal06.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam2))
			' Assignacio valor desequilibri max neutre
			idxVL = idxVL + 2
			UCDisplay.TBVal04.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam2))
			' Assignacio valor durada desequilibri max neutre
			idxVL = idxVL + 2
			UCDisplay.TBVal08.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam5))
			' Assignacio valor frequencia
			idxVL = idxVL + 2
			UCDisplay.TBVal09.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxVL), ValorsLog(idxVL + 1)), UCMTRL1.UCParam3))
			' After the nine general pairs idxVL is 19.
			idxVL = idxVL + 2
			' Only this exact model carries nine more pairs, at indexes 19 to 36. They are read
			' here but shown later, only when the relay's flag byte is 1. Relay 1 takes the pairs
			' at 19, 21 and 23, relay 2 those at 25, 27 and 29, and relay 3 those at 31, 33 and
			' 35.
			If modConstants.Model(modConstants.NodeActiu) = "SVP93A301400" Then
				'======================================================================
				' Assignacio dels valors del Rele 1
				'======================================================================
				intVBajo1 = ValorsLog(idxVL)
				intVAlto1 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo4 = ValorsLog(idxVL)
				intVAlto4 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo7 = ValorsLog(idxVL)
				intVAlto7 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				
				'======================================================================
				' Assignacio dels valors del Rele 2
				'======================================================================
				intVBajo2 = ValorsLog(idxVL)
				intVAlto2 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo5 = ValorsLog(idxVL)
				intVAlto5 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo8 = ValorsLog(idxVL)
				intVAlto8 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				
				'======================================================================
				' Assignacio dels valors del Rele 3
				'======================================================================
				intVBajo3 = ValorsLog(idxVL)
				intVAlto3 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo6 = ValorsLog(idxVL)
				intVAlto6 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
				intVBajo9 = ValorsLog(idxVL)
				intVAlto9 = ValorsLog(idxVL + 1)
				idxVL = idxVL + 2
			End If
			' Visualitzem el log
			If ValorsLog(idxVL) = &H7BS Then
				' The sequence byte is at index 19 for other models and at 37 for SVP93A301400.
				' The value &H7B (123) shows "123", and any other value shows "132".
				UCDisplay.TBVal10.Text = "123"
			Else 
				UCDisplay.TBVal10.Text = "132"
			End If
			idxVL = idxVL + 1
			' The flag bytes at 38, 39 and 40 decide, per relay, whether its three voltages are
			' shown. A value other than 1 leaves those boxes with their previous text.
			If modConstants.Model(modConstants.NodeActiu) = "SVP93A301400" Then
				If ValorsLog(idxVL) = 1 Then
					' All nine per-relay voltages are scaled with relay 1's UCParam2, which
					' selExtremsSegonsGama sets identically for every relay.
					UCDisplay.TBRL1V1N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo1, intVAlto1), UCMTRL1.UCParam2))
					UCDisplay.TBRL1V2N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo4, intVAlto4), UCMTRL1.UCParam2))
					UCDisplay.TBRL1V3N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo7, intVAlto7), UCMTRL1.UCParam2))
				End If
				idxVL = idxVL + 1
				If ValorsLog(idxVL) = 1 Then
					UCDisplay.TBRL2V1N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo2, intVAlto2), UCMTRL1.UCParam2))
					UCDisplay.TBRL2V2N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo5, intVAlto5), UCMTRL1.UCParam2))
					UCDisplay.TBRL2V3N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo8, intVAlto8), UCMTRL1.UCParam2))
				End If
				idxVL = idxVL + 1
				If ValorsLog(idxVL) = 1 Then
					UCDisplay.TBRL3V1N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo3, intVAlto3), UCMTRL1.UCParam2))
					UCDisplay.TBRL3V2N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo6, intVAlto6), UCMTRL1.UCParam2))
					UCDisplay.TBRL3V3N.Text = CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(intVBajo9, intVAlto9), UCMTRL1.UCParam2))
				End If
				idxVL = idxVL + 1
			End If
			'-------------------------------------------------------------
			Call Dec2Bin(ValorsLog(idxVL))
			' The status byte is at index 20 for other models and at 41 for SVP93A301400. After
			' Dec2Bin, bit8, bit16 and bit32 are handed to UCDisplay as the three relay states.
			UCDisplay.stRL1 = bit8
			UCDisplay.stRL2 = bit16
			UCDisplay.stRL3 = bit32
			' Hem aconseguit validacio del dispositiu,
			If fPresent(NodeActiu) = enumEstatD.fitxerCanviDispositiu Then
				' El deixem com a fitxer nou per a poder desar (fitxer nou -> desar com as)
				FileName = ""
				' Besides clearing FileName, fSalvat is set False, so closing or retrieving again
				' will prompt to save this data.
				fPresent(NodeActiu) = enumEstatD.fitxerNouDispositiu
				fSalvat(NodeActiu) = False
			End If
		Else 
			' Error mentre s'estava llegint les dades
			FileName = Idiomes.msg(18)
			fPresent(NodeActiu) = enumEstatD.fitxerCanviDispositiu
			Me.Cursor = Cursors.Default
			MsgBox(Idiomes.msg(102))
			' Polling is switched off and the polling button's image is reset to index 0.
			modePooling = False
			UCDisplay.BtnPooling.ImageIndex = 0
		End If
		' The cursor is reset on both paths; the failure path already reset it before showing its
		' message box.
		Me.Cursor = Cursors.Default
	End Sub
	
	'-----
	Public Sub tanca()
		' Close raises SVP_Closing, so the unsaved-log and unsaved-data prompts still apply.
		Me.Close()
	End Sub
	
	''' <summary>
	''' Runs every validation for the active node and returns True only if all of them pass: the
	''' node number on the general tab, the 4/20mA setting for 420 devices, then the work-mode and
	''' timer values of each relay up to NumReles. Each check runs even after an earlier one fails,
	''' so one failure never skips the later controls. sendDadesToDevice and saveSpecificFile call
	''' General.presentaErrorsEdicio when this returns False.
	''' </summary>
	Public Function VerificaNewDades() As Boolean
		Dim noHiHaError As Boolean = True
		Dim paramNoError As Boolean = True
		modConstants.StrDescrErrors = ""
		
		' Control a la pestanya General de la variable General de interes "NODE"
		paramNoError = UCInfoGral.controlValParametre(1)
		' ERROR. en variable NUMERO DE NODE
		If paramNoError = False Then
			noHiHaError = False
		End If
		' Control de la variable de la pestanya GENERAL de la targeta 420
		If modConstants.es420(NodeActiu) = True Then
			' The selection index picks the relay 1 parameter control that the 4/20mA values are
			' checked against: 0-2 UCParam1, 3-5 UCParam2, 6 UCParam4, 7 UCParam5, 8 UCParam3. The
			' same mapping appears in surtDeEdicio, AplicaValors and emplenaValors. Any other
			' index matches no case, so paramNoError keeps the node check's result.
			Select Case UC420.CMBSel420.SelectedIndex
				Case 0, 1, 2 'VFF -> Icurr
					paramNoError = UC420.controlValParametre(UCMTRL1.UCParam1, 0)
				Case 3, 4, 5 ' VFN -> Vneutre
					paramNoError = UC420.controlValParametre(UCMTRL1.UCParam2, 0)
				Case 6 'DFF
					paramNoError = UC420.controlValParametre(UCMTRL1.UCParam4, 0)
				Case 7 'DFN
					paramNoError = UC420.controlValParametre(UCMTRL1.UCParam5, 0)
				Case 8 'Frequencia
					paramNoError = UC420.controlValParametre(UCMTRL1.UCParam3, 0)
			End Select
			' ERROR. En variables targeta 420 4-20mA
			If paramNoError = False Then
				noHiHaError = False
			End If
		End If
		' Control de Variables del rele 1
		If modConstants.NumReles(modConstants.NodeActiu) > 0 Then
			' Controla i carrega els valors de treball
			paramNoError = UCMTRL1.controlValParametre()
			If paramNoError = False Then
				noHiHaError = False
			End If
			' Controla i carrega els valors temps
			paramNoError = UCTRL1.controlValParametre(0)
			If paramNoError = False Then
				noHiHaError = False
			End If
		End If
		' Control de Variables del rele 2
		If modConstants.NumReles(modConstants.NodeActiu) > 1 Then
			' Controla i carrega els valors de treball
			paramNoError = UCMTRL2.controlValParametre()
			If paramNoError = False Then
				noHiHaError = False
			End If
			' Controla i carrega els valors temps
			paramNoError = UCTRL2.controlValParametre(0)
			If paramNoError = False Then
				noHiHaError = False
			End If
		End If
		' Control de Variables del rele 3
		If modConstants.NumReles(modConstants.NodeActiu) > 2 Then
			' Controla i carrega els valors de treball
			paramNoError = UCMTRL3.controlValParametre()
			If paramNoError = False Then
				noHiHaError = False
			End If
			' Controla i carrega els valors temps
			paramNoError = UCTRL3.controlValParametre(0)
			If paramNoError = False Then
				noHiHaError = False
			End If
		End If
		VerificaNewDades = noHiHaError
	End Function
	
	''' <summary>
	''' Language texts are reapplied to all three relay controls, whatever NumReles is.
	''' </summary>
	Public Sub TextesCaixes()
		'=========================================================================
		'Carrega els texts dels Labels i GroupBox depenen de la selecció de l'Idioma
		'=========================================================================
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
	''' Decodes modConstants.Valors into this form's fields and child controls, the inverse of
	''' emplenaValors. The cursor idxV starts at 1. The layout is: for 420 devices, a 21-byte block
	''' (ten value pairs, then vFlagLlC); four common bytes (node, vIdBlPant, vAcReLlaç, vMagVar);
	''' then, per configured relay, 39 bytes (two timer pairs, three config bytes, eight threshold
	''' groups of four bytes). A 420 device with three relays uses indexes 1 to 142. All bytes are
	''' read into fields first and only then applied to controls.
	''' </summary>
	Public Sub AplicaValors(ByVal prenVersio As Boolean)
		
		' Aplicació i carrega de dades de la informació de base del formulari -> aparell (General)
		LblModel.Text = modConstants.Model(modConstants.NodeActiu)
		' Si actualitza dispositiu presentem la versió real de l'EPROM
		If prenVersio = True Then
			UCInfoGral.txtVersio.Text = modConstants.Versio(modConstants.NodeActiu)
		End If
		' Gama becomes the model string from character 9 on, for example "400" for SVP93A301400,
		' and selExtremsSegonsGama later converts it with CInt. A model shorter than nine
		' characters makes Substring throw.
		modConstants.Gama(modConstants.NodeActiu) = modConstants.Model(modConstants.NodeActiu).Substring(9)
		' Inicialitzem l'index que ens indicarà a quina posició ens trobem del vector
		modConstants.idxV = 1
		' BLOC DE VARIABLES PER A LA IMPLEMENTACIO DE LA TARGETA 420 4-20mA
		If modConstants.es420(NodeActiu) = True Then
			' Cessió de variables del Vector temporal de descodificació a les variables Globals
			vVFF4mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFF4mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' The 420 block is read in the fixed order VFF, VFN, DFF, DFN, F, each with 4mA before
			' 20mA, which is the order emplenaValors writes.
			vVFF4mA = AgrupaHexValues(vVFF4mA_2, vVFF4mA_1)
			
			vVFF20mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFF20mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFF20mA = AgrupaHexValues(vVFF20mA_2, vVFF20mA_1)
			
			vVFN4mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFN4mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFN4mA = AgrupaHexValues(vVFN4mA_2, vVFN4mA_1)
			
			vVFN20mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFN20mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFN20mA = AgrupaHexValues(vVFN20mA_2, vVFN20mA_1)
			
			vDFF4mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFF4mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFF4mA = AgrupaHexValues(vDFF4mA_2, vDFF4mA_1)
			
			vDFF20mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFF20mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFF20mA = AgrupaHexValues(vDFF20mA_2, vDFF20mA_1)
			
			vDFN4mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFN4mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFN4mA = AgrupaHexValues(vDFN4mA_2, vDFN4mA_1)
			
			vDFN20mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFN20mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFN20mA = AgrupaHexValues(vDFN20mA_2, vDFN20mA_1)
			
			vF4mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vF4mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vF4mA = AgrupaHexValues(vF4mA_2, vF4mA_1)
			
			vF20mA_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vF20mA_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vF20mA = AgrupaHexValues(vF20mA_2, vF20mA_1)
			
			' vFlagLlC is the 21st and last byte of the 420 block.
			vFlagLlC = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
		End If
		
		' Cessió de variables del Vector temporal de descodificació a les variables Globals
		vNode = CByte(modConstants.Valors(modConstants.idxV))
		' The node byte is also copied into nNode for the active node; CByte throws on any value
		' above 255.
		modConstants.idxV = modConstants.idxV + 1
		nNode(NodeActiu) = vNode
		' vIdBlPant packs language in bits 0-1, lock in bit 2, default screen in bits 3-6 and the
		' CBInf7 flag in bit 7. vAcReLlaç packs refresh in bits 2-3 and the 420 selection from bit
		' 4 up. Both are unpacked further down.
		vIdBlPant = CByte(modConstants.Valors(modConstants.idxV))
		modConstants.idxV = modConstants.idxV + 1
		vAcReLlaç = CByte(modConstants.Valors(modConstants.idxV))
		modConstants.idxV = modConstants.idxV + 1
		
		' Cessió de la variable Magnitud Variable al formulari
		vMagVar = CByte(modConstants.Valors(modConstants.idxV))
		modConstants.idxV = modConstants.idxV + 1
		
		'BLOC DE VARIABLES PER AL RELE 1
		If modConstants.NumReles(NodeActiu) > 0 Then
			' Each relay block opens with the detection and reset timer pairs, then three config
			' bytes. _1 holds the timer mode and gate bits, _2 the disable flags of most limits,
			' and _3 the VFN-minimum and activation disable flags.
			vTempDetecR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempDetecR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR1_3 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' TENSIO MAXIMA FASE FORTA
			vVFFMaxDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			' Threshold groups follow in the order VFF max, VFF min, F max, F min, VFN max, VFN
			' min, DFF, DFN, each as a detection pair then a reset pair. emplenaValors writes them
			' in the same order.
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA FASE FORTA
			vVFFMinDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' FRECUENCIA MAXIMA
			vFMaxDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' FRECUENCIA MINIMA
			vFMinDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' TENSIO MAXIMA NEUTRE
			vVFNMaxDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNDetR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR1_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR1_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
		End If
		
		' BLOC DE VARIABLES PER AL RELE 2
		If modConstants.NumReles(NodeActiu) > 1 Then
			' Relay 2 has the same 39-byte layout and follows relay 1 directly.
			vTempDetecR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempDetecR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR2_3 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' TENSIO MAXIMA FASE FORTA
			vVFFMaxDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA FASE FORTA
			vVFFMinDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' FRECUENCIA MAXIMA
			vFMaxDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' FRECUENCIA MINIMA
			vFMinDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' TENSIO MAXIMA NEUTRE
			vVFNMaxDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNDetR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR2_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR2_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
		End If
		' BLOC DE VARIABLES PER AL RELE 3
		If modConstants.NumReles(NodeActiu) > 2 Then
			' Relay 3 repeats the layout once more; after it, idxV points one past the last byte
			' read.
			vTempDetecR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempDetecR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vTempReposR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vConfigR3_3 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			'TENSIO MAXIMA FASE FORTA
			vVFFMaxDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMaxRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA FASE FORTA
			vVFFMinDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFFMinRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			'FRECUENCIA MAXIMA R3
			vFMaxDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMaxRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' FRECUENCIA MINIMA R3
			vFMinDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vFMinRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			'TENSIO MAXIMA NEUTRE
			vVFNMaxDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMaxRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vVFNMinRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFFRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNDetR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR3_2 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
			vDFNRepR3_1 = CByte(modConstants.Valors(modConstants.idxV))
			modConstants.idxV = modConstants.idxV + 1
		End If
		' Interactuem amb el control ObjecteDades-Formulari
		UCInfoGral.txtNode.Text = CStr(modConstants.vNode)
		' The node box is editable only when character 6 of the model is "8". For SVP93A301400
		' that character is "3", so the node stays locked. A non-numeric character at that
		' position makes CDbl throw.
		UCInfoGral.txtNode.Enabled = False
		' Fixem la possibilitat de fer canvis a l'identificació del NODE
		Select Case CDbl(modConstants.Model(modConstants.NodeActiu).Substring(6, 1))
			Case 8
				UCInfoGral.txtNode.Enabled = True
		End Select
		' Valor de l'idioma per al dispositiu local
		UCInterf.CMBIdioma.SelectedIndex = -1
		' Mod 4 keeps the index inside the four language entries that LoadInstancia loads. Worked
		' example for vIdBlPant 158 (binary 10011110): language is 158 Mod 4 = 2, lock is (158 And
		' 4) / 4 = 1, screen is Int((158 And &H78) / 8) = 3, and the set bit 7 leaves CBInf7
		' unchecked. For vAcReLlaç 104, refresh is Int((104 And &HC) / 4) = 2 and the 420 index is
		' Int(104 / 16) = 6.
		UCInterf.CMBIdioma.Text = CStr(UCInterf.CMBIdioma.Items(modConstants.vIdBlPant Mod 4))
		
		' Valor del bloqueig al dispositiu local
		UCInterf.CMBBloqueig.Text = CStr(UCInterf.CMBBloqueig.Items((modConstants.vIdBlPant And &H4S) / &H4S))
		
		' Valor de la pantalla per defecte al dispositiu local
		UCInterf.CMBPantalla.Text = CStr(UCInterf.CMBPantalla.Items(Int((modConstants.vIdBlPant And &H78S) / &H8S)))
		
		' Valor del refresc del dispositiu local
		UCInterf.CMBRefresc.Text = CStr(UCInterf.CMBRefresc.Items(Int((modConstants.vAcReLlaç And &HCS) / &H4S)))
		
		UCInfoGral.TxtBDescripcio.Text = Idiomes.MissatgeDescriptiu()
		
		' Control per al tractament de la visualització segons la versió del firmware
		Dim vVersio As String
		' Files opened from disk, out-of-range entries and new devices take the version from
		' versioDevice; every other state uses Versio for the node.
		Select Case fPresent(NodeActiu)
			Case enumEstatD.fitxerOberta, enumEstatD.foraRang, enumEstatD.fitxerNouDispositiu
				vVersio = Trim(versioDevice(NodeActiu))
			Case Else
				vVersio = Trim(Versio(NodeActiu))
		End Select
		
		' The first three characters of the version are compared with vLimitFW_SVP for this device
		' type and range; a version shorter than three characters makes Substring throw. At or
		' above the limit, CBInf7 is shown and is checked when bit 7 of vIdBlPant is clear. Below
		' the limit the box is forced checked and hidden, so emplenaValors never sets that bit for
		' such firmware.
		If vVersio.Substring(0, 3) >= vLimitFW_SVP(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
			UCInfoGral.CBInf7.Visible = True
			If (vIdBlPant And MASC_MAX_TENSIO_FN) <> 0 Then
				UCInfoGral.CBInf7.Checked = False
			Else
				UCInfoGral.CBInf7.Checked = True
			End If
		Else
			UCInfoGral.CBInf7.Checked = True
			UCInfoGral.CBInf7.Visible = False
		End If
		
		' ESTEM IMPLEMENTANT LA TARGETA 420 ?
		' SI -> LECTURA DEL TEXT A ASIGNAR SEGONS EL CORRESPONENT
		Dim floatTemp As Double
		If modConstants.es420(NodeActiu) = True Then
			' Int(vAcReLlaç / 16) is the 420 function index. It picks both the combo entry and the
			' pair of stored values that UC420 shows, using the same index ranges as
			' VerificaNewDades.
			UC420.CMBSel420.Text = CStr(UC420.CMBSel420.Items(Int(vAcReLlaç / 16)))
			
			' Seleccio del valor a llegir en funció de la funcionalitat de la 420
			floatTemp = Int(vAcReLlaç / 16)
			Select Case floatTemp
				Case 0 To 2 'VFF -> Icurr
					' Inicialització de les caixes de text amb els valors adequats de 4mA i 20mA
					UC420.v4mA = vVFF4mA
					UC420.v20mA = vVFF20mA
				Case 3 To 5 ' VFN -> Vneutre
					UC420.v4mA = vVFN4mA
					UC420.v20mA = vVFN20mA
				Case 6 'DFF
					UC420.v4mA = vDFF4mA
					UC420.v20mA = vDFF20mA
				Case 7 'DFN
					UC420.v4mA = vDFN4mA
					UC420.v20mA = vDFN20mA
				Case 8 'F
					UC420.v4mA = vF4mA
					UC420.v20mA = vF20mA
			End Select
		End If
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 1
		If modConstants.NumReles(NodeActiu) > 0 Then
			' En funcio del valors obtinguts obtenim el valor pel disseny
			Call Dec2Bin(vConfigR1_1)
			' Dec2Bin is followed by reads of bit1 to bit128, shared values that the next Dec2Bin
			' call replaces, so each block must use its bits before the next call. A clear bit1
			' makes vDetRetardadaR1 True, and a clear bit8 makes vRepRetardadaR1 True.
			vDetRetardadaR1 = Not bit1
			vRepRetardadaR1 = Not bit8
			' Assignacio de les comportes de Deteccio
			If bit2 = False And bit4 = False Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(0))
			If bit2 = True And bit4 = False Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(1))
			If bit2 = False And bit4 = True Then UCTRL1.CMBGDet.Text = CStr(UCTRL1.CMBGDet.Items(2))
			' Assignacio de les comportes de repos.
			If bit16 = False And bit32 = False Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(0))
			' Reset gate index 1 is bit16 and index 2 is bit32, matching CMBGRep.SelectedIndex *
			' 16 when packing.
			If bit16 = True And bit32 = False Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(1))
			If bit16 = False And bit32 = True Then UCTRL1.CMBGRep.Text = CStr(UCTRL1.CMBGRep.Items(2))
			' Assignació del càlcul del SEQ
			If bit64 = False Then
				' bit64 and bit128 carry the AL-R and ST-R selections, which emplenaValors packs
				' back using MASC_MAX_DESEQ_FN (64) and MASC_MAX_TENSIO_FN (128) as multipliers.
				UCMTRL1.UcStR.CMBAlR.Text = CStr(UCMTRL1.UcStR.CMBAlR.Items(0))
			Else
				UCMTRL1.UcStR.CMBAlR.Text = CStr(UCMTRL1.UcStR.CMBAlR.Items(1))
			End If
			If bit128 = False Then
				UCMTRL1.UcStR.CMBStR.Text = CStr(UCMTRL1.UcStR.CMBStR.Items(0))
			Else
				UCMTRL1.UcStR.CMBStR.Text = CStr(UCMTRL1.UcStR.CMBStR.Items(1))
			End If
			
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR1_3)
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR1 = AgrupaHexValues(vVFNMinDetR1_2, vVFNMinDetR1_1)
			' The third config byte is decoded before the second: its bit2 drives UCParam2's
			' minimum and its bit4 the activation box. As in every flag byte, a set bit means
			' disabled, so a clear bit checks the box and enables its two text boxes.
			UCMTRL1.UCParam2.vMinDet = vVFNMinDetR1
			vVFNMinRepR1 = AgrupaHexValues(vVFNMinRepR1_2, vVFNMinRepR1_1)
			UCMTRL1.UCParam2.vMinRep = vVFNMinRepR1
			If bit2 = False Then
				UCMTRL1.UCParam2.CBMin.Checked = True
				UCMTRL1.UCParam2.TBMinDet.Enabled = True
				UCMTRL1.UCParam2.TBMinRep.Enabled = True
			Else
				UCMTRL1.UCParam2.CBMin.Checked = False
				UCMTRL1.UCParam2.TBMinDet.Enabled = False
				UCMTRL1.UCParam2.TBMinRep.Enabled = False
			End If
			
			' ACTIVACIO RELE
			If bit4 = False Then
				UCMTRL1.UCParamCB.CBAct.Checked = True
			Else
				UCMTRL1.UCParamCB.CBAct.Checked = False
			End If
			
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR1_2)
			' TENSIO MAXIMA FASE FORTA
			vVFFMaxDetR1 = AgrupaHexValues(vVFFMaxDetR1_2, vVFFMaxDetR1_1)
			' Second config byte: bit2 VFF max, bit4 VFF min, bit8 F max, bit16 F min, bit32 DFF,
			' bit64 DFN and bit128 VFN max, the same positions emplenaValors writes. Its bit1 is
			' not read back, because emplenaValors rebuilds it from algunParamActiu.
			UCMTRL1.UCParam1.vMaxDet = vVFFMaxDetR1
			vVFFMaxRepR1 = AgrupaHexValues(vVFFMaxRepR1_2, vVFFMaxRepR1_1)
			UCMTRL1.UCParam1.vMaxRep = vVFFMaxRepR1
			If bit2 = False Then
				UCMTRL1.UCParam1.CBMax.Checked = True
				UCMTRL1.UCParam1.TBMaxDet.Enabled = True
				UCMTRL1.UCParam1.TBMaxRep.Enabled = True
			Else
				UCMTRL1.UCParam1.CBMax.Checked = False
				UCMTRL1.UCParam1.TBMaxDet.Enabled = False
				UCMTRL1.UCParam1.TBMaxRep.Enabled = False
			End If
			' TENSIO MINIMA FASE FORTA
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
			
			' FRECUENCIA MAXIMA
			vFMaxDetR1 = AgrupaHexValues(vFMaxDetR1_2, vFMaxDetR1_1)
			UCMTRL1.UCParam3.vMaxDet = vFMaxDetR1
			vFMaxRepR1 = AgrupaHexValues(vFMaxRepR1_2, vFMaxRepR1_1)
			UCMTRL1.UCParam3.vMaxRep = vFMaxRepR1
			If bit8 = False Then
				UCMTRL1.UCParam3.CBMax.Checked = True
				UCMTRL1.UCParam3.TBMaxDet.Enabled = True
				UCMTRL1.UCParam3.TBMaxRep.Enabled = True
			Else
				UCMTRL1.UCParam3.CBMax.Checked = False
				UCMTRL1.UCParam3.TBMaxDet.Enabled = False
				UCMTRL1.UCParam3.TBMaxRep.Enabled = False
			End If
			' FRECUENCIA MINIMA
			vFMinDetR1 = AgrupaHexValues(vFMinDetR1_2, vFMinDetR1_1)
			UCMTRL1.UCParam3.vMinDet = vFMinDetR1
			vFMinRepR1 = AgrupaHexValues(vFMinRepR1_2, vFMinRepR1_1)
			UCMTRL1.UCParam3.vMinRep = vFMinRepR1
			If bit16 = False Then
				UCMTRL1.UCParam3.CBMin.Checked = True
				UCMTRL1.UCParam3.TBMinDet.Enabled = True
				UCMTRL1.UCParam3.TBMinRep.Enabled = True
			Else
				UCMTRL1.UCParam3.CBMin.Checked = False
				UCMTRL1.UCParam3.TBMinDet.Enabled = False
				UCMTRL1.UCParam3.TBMinRep.Enabled = False
			End If
			
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR1 = AgrupaHexValues(vDFFDetR1_2, vDFFDetR1_1)
			UCMTRL1.UCParam4.vMaxDet = vDFFDetR1
			vDFFRepR1 = AgrupaHexValues(vDFFRepR1_2, vDFFRepR1_1)
			UCMTRL1.UCParam4.vMaxRep = vDFFRepR1
			If bit32 = False Then
				UCMTRL1.UCParam4.CBMax.Checked = True
				UCMTRL1.UCParam4.TBMaxDet.Enabled = True
				UCMTRL1.UCParam4.TBMaxRep.Enabled = True
			Else
				UCMTRL1.UCParam4.CBMax.Checked = False
				UCMTRL1.UCParam4.TBMaxDet.Enabled = False
				UCMTRL1.UCParam4.TBMaxRep.Enabled = False
			End If
			
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR1 = AgrupaHexValues(vDFNDetR1_2, vDFNDetR1_1)
			UCMTRL1.UCParam5.vMaxDet = vDFNDetR1
			vDFNRepR1 = AgrupaHexValues(vDFNRepR1_2, vDFNRepR1_1)
			UCMTRL1.UCParam5.vMaxRep = vDFNRepR1
			If bit64 = False Then
				UCMTRL1.UCParam5.CBMax.Checked = True
				UCMTRL1.UCParam5.TBMaxDet.Enabled = True
				UCMTRL1.UCParam5.TBMaxRep.Enabled = True
			Else
				UCMTRL1.UCParam5.CBMax.Checked = False
				UCMTRL1.UCParam5.TBMaxDet.Enabled = False
				UCMTRL1.UCParam5.TBMaxRep.Enabled = False
			End If
			
			' TENSIO MAXIMA NEUTRE
			vVFNMaxDetR1 = AgrupaHexValues(vVFNMaxDetR1_2, vVFNMaxDetR1_1)
			UCMTRL1.UCParam2.vMaxDet = vVFNMaxDetR1
			vVFNMaxRepR1 = AgrupaHexValues(vVFNMaxRepR1_2, vVFNMaxRepR1_1)
			UCMTRL1.UCParam2.vMaxRep = vVFNMaxRepR1
			If bit128 = False Then
				UCMTRL1.UCParam2.CBMax.Checked = True
				UCMTRL1.UCParam2.TBMaxDet.Enabled = True
				UCMTRL1.UCParam2.TBMaxRep.Enabled = True
			Else
				UCMTRL1.UCParam2.CBMax.Checked = False
				UCMTRL1.UCParam2.TBMaxDet.Enabled = False
				UCMTRL1.UCParam2.TBMaxRep.Enabled = False
			End If
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE DETECCIO PER AL RELE 1
			General.TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
			' The timer helpers run only after all relay 1 checkboxes are set, because
			' algunParamActiu(1), passed to TextesCaixesTempoRi just above, reads those
			' checkboxes.
			Call General.AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE REPOS PER AL RELE 1
			Call General.AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
		End If
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 2
		If modConstants.NumReles(NodeActiu) > 1 Then
			' En funcio del valors obtinguts obtenim el valor pel disseny
			Call Dec2Bin(vConfigR2_1)
			' Relay 2 is decoded exactly like relay 1, from its own three config bytes and with
			' the same decoding order.
			vDetRetardadaR2 = Not bit1
			vRepRetardadaR2 = Not bit8
			' Assignacio de les comportes de Deteccio
			If bit2 = False And bit4 = False Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(0))
			If bit2 = True And bit4 = False Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(1))
			If bit2 = False And bit4 = True Then UCTRL2.CMBGDet.Text = CStr(UCTRL2.CMBGDet.Items(2))
			' Assignacio de les comportes de repos.
			If bit16 = False And bit32 = False Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(0))
			If bit16 = True And bit32 = False Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(1))
			If bit16 = False And bit32 = True Then UCTRL2.CMBGRep.Text = CStr(UCTRL2.CMBGRep.Items(2))
			' Assignació del càlcul del SEQ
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
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR2_3)
			
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR2 = AgrupaHexValues(vVFNMinDetR2_2, vVFNMinDetR2_1)
			UCMTRL2.UCParam2.vMinDet = vVFNMinDetR2
			vVFNMinRepR2 = AgrupaHexValues(vVFNMinRepR2_2, vVFNMinRepR2_1)
			UCMTRL2.UCParam2.vMinRep = vVFNMinRepR2
			If bit2 = False Then
				UCMTRL2.UCParam2.CBMin.Checked = True
				UCMTRL2.UCParam2.TBMinDet.Enabled = True
				UCMTRL2.UCParam2.TBMinRep.Enabled = True
			Else
				UCMTRL2.UCParam2.CBMin.Checked = False
				UCMTRL2.UCParam2.TBMinDet.Enabled = False
				UCMTRL2.UCParam2.TBMinRep.Enabled = False
			End If
			
			' ACTIVACIO RELE
			If bit4 = False Then
				UCMTRL2.UCParamCB.CBAct.Checked = True
			Else
				UCMTRL2.UCParamCB.CBAct.Checked = False
			End If
			
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR2_2)
			
			' TENSIO MAXIMA FASE FORTA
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
			' TENSIO MINIMA FASE FORTA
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
			' FRECUENCIA MAXIMA
			vFMaxDetR2 = AgrupaHexValues(vFMaxDetR2_2, vFMaxDetR2_1)
			UCMTRL2.UCParam3.vMaxDet = vFMaxDetR2
			vFMaxRepR2 = AgrupaHexValues(vFMaxRepR2_2, vFMaxRepR2_1)
			UCMTRL2.UCParam3.vMaxRep = vFMaxRepR2
			If bit8 = False Then
				UCMTRL2.UCParam3.CBMax.Checked = True
				UCMTRL2.UCParam3.TBMaxDet.Enabled = True
				UCMTRL2.UCParam3.TBMaxRep.Enabled = True
			Else
				UCMTRL2.UCParam3.CBMax.Checked = False
				UCMTRL2.UCParam3.TBMaxDet.Enabled = False
				UCMTRL2.UCParam3.TBMaxRep.Enabled = False
			End If
			' FRECUENCIA MINIMA
			vFMinDetR2 = AgrupaHexValues(vFMinDetR2_2, vFMinDetR2_1)
			UCMTRL2.UCParam3.vMinDet = vFMinDetR2
			vFMinRepR2 = AgrupaHexValues(vFMinRepR2_2, vFMinRepR2_1)
			UCMTRL2.UCParam3.vMinRep = vFMinRepR2
			If bit16 = False Then
				UCMTRL2.UCParam3.CBMin.Checked = True
				UCMTRL2.UCParam3.TBMinDet.Enabled = True
				UCMTRL2.UCParam3.TBMinRep.Enabled = True
			Else
				UCMTRL2.UCParam3.CBMin.Checked = False
				UCMTRL2.UCParam3.TBMinDet.Enabled = False
				UCMTRL2.UCParam3.TBMinRep.Enabled = False
			End If
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR2 = AgrupaHexValues(vDFFDetR2_2, vDFFDetR2_1)
			UCMTRL2.UCParam4.vMaxDet = vDFFDetR2
			vDFFRepR2 = AgrupaHexValues(vDFFRepR2_2, vDFFRepR2_1)
			UCMTRL2.UCParam4.vMaxRep = vDFFRepR2
			If bit32 = False Then
				UCMTRL2.UCParam4.CBMax.Checked = True
				UCMTRL2.UCParam4.TBMaxDet.Enabled = True
				UCMTRL2.UCParam4.TBMaxRep.Enabled = True
			Else
				UCMTRL2.UCParam4.CBMax.Checked = False
				UCMTRL2.UCParam4.TBMaxDet.Enabled = False
				UCMTRL2.UCParam4.TBMaxRep.Enabled = False
			End If
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR2 = AgrupaHexValues(vDFNDetR2_2, vDFNDetR2_1)
			UCMTRL2.UCParam5.vMaxDet = vDFNDetR2
			vDFNRepR2 = AgrupaHexValues(vDFNRepR2_2, vDFNRepR2_1)
			UCMTRL2.UCParam5.vMaxRep = vDFNRepR2
			If bit64 = False Then
				UCMTRL2.UCParam5.CBMax.Checked = True
				UCMTRL2.UCParam5.TBMaxDet.Enabled = True
				UCMTRL2.UCParam5.TBMaxRep.Enabled = True
			Else
				UCMTRL2.UCParam5.CBMax.Checked = False
				UCMTRL2.UCParam5.TBMaxDet.Enabled = False
				UCMTRL2.UCParam5.TBMaxRep.Enabled = False
			End If
			' TENSIO MAXIMA NEUTRE
			vVFNMaxDetR2 = AgrupaHexValues(vVFNMaxDetR2_2, vVFNMaxDetR2_1)
			UCMTRL2.UCParam2.vMaxDet = vVFNMaxDetR2
			vVFNMaxRepR2 = AgrupaHexValues(vVFNMaxRepR2_2, vVFNMaxRepR2_1)
			UCMTRL2.UCParam2.vMaxRep = vVFNMaxRepR2
			If bit128 = False Then
				UCMTRL2.UCParam2.CBMax.Checked = True
				UCMTRL2.UCParam2.TBMaxDet.Enabled = True
				UCMTRL2.UCParam2.TBMaxRep.Enabled = True
			Else
				UCMTRL2.UCParam2.CBMax.Checked = False
				UCMTRL2.UCParam2.TBMaxDet.Enabled = False
				UCMTRL2.UCParam2.TBMaxRep.Enabled = False
			End If
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE DETECCIO PER AL RELE 2
			General.TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
			Call General.AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE REPOS PER AL RELE 2
			Call General.AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
		End If
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 3
		If modConstants.NumReles(NodeActiu) > 2 Then
			' En funcio del valors obtinguts obtenim el valor pel disseny
			Call Dec2Bin(vConfigR3_1)
			' Relay 3 is decoded exactly like relay 1, from its own three config bytes and with
			' the same decoding order.
			vDetRetardadaR3 = Not bit1
			vRepRetardadaR3 = Not bit8
			' Assignacio de les comportes de Deteccio
			If bit2 = False And bit4 = False Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(0))
			If bit2 = True And bit4 = False Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(1))
			If bit2 = False And bit4 = True Then UCTRL3.CMBGDet.Text = CStr(UCTRL3.CMBGDet.Items(2))
			' Assignacio de les comportes de repos.
			If bit16 = False And bit32 = False Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(0))
			If bit16 = True And bit32 = False Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(1))
			If bit16 = False And bit32 = True Then UCTRL3.CMBGRep.Text = CStr(UCTRL3.CMBGRep.Items(2))
			' Assignació del càlcul del SEQ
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
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR3_3)
			
			' TENSIO MINIMA NEUTRE
			vVFNMinDetR3 = AgrupaHexValues(vVFNMinDetR3_2, vVFNMinDetR3_1)
			UCMTRL3.UCParam2.vMinDet = vVFNMinDetR3
			vVFNMinRepR3 = AgrupaHexValues(vVFNMinRepR3_2, vVFNMinRepR3_1)
			UCMTRL3.UCParam2.vMinRep = vVFNMinRepR3
			If bit2 = False Then
				UCMTRL3.UCParam2.CBMin.Checked = True
				UCMTRL3.UCParam2.TBMinDet.Enabled = True
				UCMTRL3.UCParam2.TBMinRep.Enabled = True
			Else
				UCMTRL3.UCParam2.CBMin.Checked = False
				UCMTRL3.UCParam2.TBMinDet.Enabled = False
				UCMTRL3.UCParam2.TBMinRep.Enabled = False
			End If
			
			' ACTIVACIO RELE
			If bit4 = False Then
				UCMTRL3.UCParamCB.CBAct.Checked = True
			Else
				UCMTRL3.UCParamCB.CBAct.Checked = False
			End If
			
			' "-------------------------------------------------------------------------------------------
			Call Dec2Bin(vConfigR3_2)
			' TENSIO MAXIMA FASE FORTA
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
			' TENSIO MINIMA FASE FORTA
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
			' FRECUENCIA MAXIMA
			vFMaxDetR3 = AgrupaHexValues(vFMaxDetR3_2, vFMaxDetR3_1)
			UCMTRL3.UCParam3.vMaxDet = vFMaxDetR3
			vFMaxRepR3 = AgrupaHexValues(vFMaxRepR3_2, vFMaxRepR3_1)
			UCMTRL3.UCParam3.vMaxRep = vFMaxRepR3
			If bit8 = False Then
				UCMTRL3.UCParam3.CBMax.Checked = True
				UCMTRL3.UCParam3.TBMaxDet.Enabled = True
				UCMTRL3.UCParam3.TBMaxRep.Enabled = True
			Else
				UCMTRL3.UCParam3.CBMax.Checked = False
				UCMTRL3.UCParam3.TBMaxDet.Enabled = False
				UCMTRL3.UCParam3.TBMaxRep.Enabled = False
			End If
			' FRECUENCIA MINIMA
			vFMinDetR3 = AgrupaHexValues(vFMinDetR3_2, vFMinDetR3_1)
			UCMTRL3.UCParam3.vMinDet = vFMinDetR3
			vFMinRepR3 = AgrupaHexValues(vFMinRepR3_2, vFMinRepR3_1)
			UCMTRL3.UCParam3.vMinRep = vFMinRepR3
			If bit16 = False Then
				UCMTRL3.UCParam3.CBMin.Checked = True
				UCMTRL3.UCParam3.TBMinDet.Enabled = True
				UCMTRL3.UCParam3.TBMinRep.Enabled = True
			Else
				UCMTRL3.UCParam3.CBMin.Checked = False
				UCMTRL3.UCParam3.TBMinDet.Enabled = False
				UCMTRL3.UCParam3.TBMinRep.Enabled = False
			End If
			' DESEQUILIBRI MAXIMA FASE FORTA
			vDFFDetR3 = AgrupaHexValues(vDFFDetR3_2, vDFFDetR3_1)
			UCMTRL3.UCParam4.vMaxDet = vDFFDetR3
			vDFFRepR3 = AgrupaHexValues(vDFFRepR3_2, vDFFRepR3_1)
			UCMTRL3.UCParam4.vMaxRep = vDFFRepR3
			If bit32 = False Then
				UCMTRL3.UCParam4.CBMax.Checked = True
				UCMTRL3.UCParam4.TBMaxDet.Enabled = True
				UCMTRL3.UCParam4.TBMaxRep.Enabled = True
			Else
				UCMTRL3.UCParam4.CBMax.Checked = False
				UCMTRL3.UCParam4.TBMaxDet.Enabled = False
				UCMTRL3.UCParam4.TBMaxRep.Enabled = False
			End If
			' DESEQUILIBRI MAXIMA NEUTRE
			vDFNDetR3 = AgrupaHexValues(vDFNDetR3_2, vDFNDetR3_1)
			UCMTRL3.UCParam5.vMaxDet = vDFNDetR3
			vDFNRepR3 = AgrupaHexValues(vDFNRepR3_2, vDFNRepR3_1)
			UCMTRL3.UCParam5.vMaxRep = vDFNRepR3
			If bit64 = False Then
				UCMTRL3.UCParam5.CBMax.Checked = True
				UCMTRL3.UCParam5.TBMaxDet.Enabled = True
				UCMTRL3.UCParam5.TBMaxRep.Enabled = True
			Else
				UCMTRL3.UCParam5.CBMax.Checked = False
				UCMTRL3.UCParam5.TBMaxDet.Enabled = False
				UCMTRL3.UCParam5.TBMaxRep.Enabled = False
			End If
			' TENSIO MAXIMA NEUTRE
			vVFNMaxDetR3 = AgrupaHexValues(vVFNMaxDetR3_2, vVFNMaxDetR3_1)
			UCMTRL3.UCParam2.vMaxDet = vVFNMaxDetR3
			vVFNMaxRepR3 = AgrupaHexValues(vVFNMaxRepR3_2, vVFNMaxRepR3_1)
			UCMTRL3.UCParam2.vMaxRep = vVFNMaxRepR3
			If bit128 = False Then
				UCMTRL3.UCParam2.CBMax.Checked = True
				UCMTRL3.UCParam2.TBMaxDet.Enabled = True
				UCMTRL3.UCParam2.TBMaxRep.Enabled = True
			Else
				UCMTRL3.UCParam2.CBMax.Checked = False
				UCMTRL3.UCParam2.TBMaxDet.Enabled = False
				UCMTRL3.UCParam2.TBMaxRep.Enabled = False
			End If
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE DETECCIO PER AL RELE 3
			General.TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
			Call General.AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
			
			' ANALISI I DESCODIFICACIO DEL TEMPS DE REPOS PER AL RELE 3
			Call General.AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
			
		End If
		' Posem les variables de control d'actualització del node a fals.
		upgrading(NodeActiu) = False
		' Both flags are cleared for the active node after every decode, including the one
		' sendDadesToDevice runs after a successful send.
		downgrading(NodeActiu) = False
	End Sub
	
	''' <summary>
	''' Packs the form into modConstants.Valors for sending or saving, writing exactly the layout
	''' AplicaValors reads. The array is re-created with the length General.extreuLongRAM gives for
	''' the node's model and version, and idxV is reset to 1. Text values go to
	''' General.emplenaValorsTB together with their parameter control. Flag bytes are built directly
	''' with Or, with combo indexes multiplied by powers of two so that each lands in its own bit
	''' field.
	''' </summary>
	Public Sub emplenaValors()
		' PREVI AL ENVIAMENT DE DADES AL DISPOSITIU
		' Dimensionem el vector de dades en funcio del numero de variables utilitzades
		ReDim Valors(General.extreuLongRAM(modConstants.Model(modConstants.NodeActiu), modConstants.Versio(modConstants.NodeActiu), False))
		' Inicialitzem l'index que ens indicara a quina posicio ens trobem del vector
		modConstants.idxV = 1
		
		' For the 420 functions that are not selected, the stored String is turned back into
		' display form with AdaptaValorsVisualitzacio and packed again, so those values keep what
		' was decoded. Only the selected function takes the 4mA and 20mA text boxes. The five
		' sections must keep the order VFF, VFN, DFF, DFN, F.
		If modConstants.es420(NodeActiu) = True Then
			' An index of 0 to 2, and also -1 when nothing is selected, takes this branch.
			' vFlagLlC ends as 14 for 0-2, 13 for 3-5, 11 for 6 or 7 and 7 for 8, and keeps its
			' decoded value for any higher index.
			If UC420.CMBSel420.SelectedIndex <= 2 Then ' I Curr
				Call General.emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam1)
				Call General.emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam1)
				vFlagLlC = 14
			Else
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vVFF4mA, UCMTRL1.UCParam1)), UCMTRL1.UCParam1)
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vVFF20mA, UCMTRL1.UCParam1)), UCMTRL1.UCParam1)
			End If
			If UC420.CMBSel420.SelectedIndex > 2 And UC420.CMBSel420.SelectedIndex <= 5 Then ' VNeutre
				Call General.emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam2)
				Call General.emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam2)
				vFlagLlC = 13
			Else
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vVFN4mA, UCMTRL1.UCParam2)), UCMTRL1.UCParam2)
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vVFN20mA, UCMTRL1.UCParam2)), UCMTRL1.UCParam2)
			End If
			If UC420.CMBSel420.SelectedIndex = 6 Then ' DFF
				Call General.emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam4)
				Call General.emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam4)
				vFlagLlC = 11
			Else
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vDFF4mA, UCMTRL1.UCParam4)), UCMTRL1.UCParam4)
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vDFF20mA, UCMTRL1.UCParam4)), UCMTRL1.UCParam4)
			End If
			If UC420.CMBSel420.SelectedIndex = 7 Then ' DFN
				Call General.emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam5)
				Call General.emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam5)
				vFlagLlC = 11
			Else
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vDFN4mA, UCMTRL1.UCParam5)), UCMTRL1.UCParam5)
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vDFN20mA, UCMTRL1.UCParam5)), UCMTRL1.UCParam5)
			End If
			If UC420.CMBSel420.SelectedIndex = 8 Then ' Frequencia
				Call General.emplenaValorsTB(UC420.TB4mA.Text, UCMTRL1.UCParam3)
				Call General.emplenaValorsTB(UC420.TB20mA.Text, UCMTRL1.UCParam3)
				vFlagLlC = 7
			Else
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vF4mA, UCMTRL1.UCParam3)), UCMTRL1.UCParam3)
				Call General.emplenaValorsTB(CStr(General.AdaptaValorsVisualitzacio(vF20mA, UCMTRL1.UCParam3)), UCMTRL1.UCParam3)
			End If
			' vFlagLlC closes the 420 block as its 21st byte.
			modConstants.Valors(idxV) = vFlagLlC
			idxV = idxV + 1
		End If
		' Node
		modConstants.Valors(idxV) = CInt(UCInfoGral.txtNode.Text)
		idxV = idxV + 1
		
		' Identificador de l'idioma, bloqueig i pantalla
		modConstants.Valors(idxV) = 0 'Initialize to 0  as all options are disabled
		' The interface byte is built with Or: language index in bits 0-1, lock index * 4 in bit
		' 2, screen index * 8 from bit 3, and 128 when CBInf7 is unchecked. Language 2, lock 1,
		' screen 3 with CBInf7 unchecked gives 2 Or 4 Or 24 Or 128 = 158, which AplicaValors
		' decodes back to the same choices. A screen index of 16 or more would reach bit 7.
		modConstants.Valors(idxV) = modConstants.Valors(idxV) Or UCInterf.CMBIdioma.SelectedIndex
		modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCInterf.CMBBloqueig.SelectedIndex * &H4S)
		modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCInterf.CMBPantalla.SelectedIndex * &H8S)
		' SVP 700 Afegit idBlPant x InibeixFN
		If UCInfoGral.CBInf7.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_TENSIO_FN
		idxV = idxV + 1
		
		' Identificador del refresc i de la seleccio 420
		modConstants.Valors(idxV) = 0 'Initialize to 0  as all options are disabled	
		' Refresh index * 4 fills bits 2-3 and, for 420 devices, the 420 index * 16 fills bits 4
		' and up: refresh 2 with selection 6 gives 8 Or 96 = 104. Bits 0-1 stay 0.
		modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCInterf.CMBRefresc.SelectedIndex * &H4S)
		' Nomes per als aparells amb 420
		If modConstants.es420(NodeActiu) = True Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UC420.CMBSel420.SelectedIndex * 16)
		
		idxV = idxV + 1
		' Cessió de la variable Magnitud Variable al formulari
		modConstants.Valors(idxV) = vMagVar
		' vMagVar is written back unchanged as the fourth common byte.
		idxV = idxV + 1
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 1
		If modConstants.NumReles(NodeActiu) > 0 Then
			' emplenaValorsTB_TMR comes before the config bytes because AplicaValors expects the
			' relay's four timer bytes first.
			Call General.emplenaValorsTB_TMR(UCTRL1, True)
			
			' Posicionament dels bits en funcio del mode de treball
			modConstants.Valors(idxV) = 0
			' First config byte: detection mode index in bit 0, detection gate * 2 in bits 1-2,
			' reset mode * 8 in bit 3, reset gate * 16 in bits 4-5, AL-R * 64 in bit 6 and ST-R *
			' 128 in bit 7. Indexes 1, 2, 1, 1, 1, 0 give 1 Or 4 Or 8 Or 16 Or 64 = 93.
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or UCTRL1.CMBMDet.SelectedIndex
			' Posicionament dels bits en funcio de la comporta
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL1.CMBGDet.SelectedIndex * &H2S)
			' Posicionament dels bits en funcio del mode de repos
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL1.CMBMRep.SelectedIndex * &H8S)
			' Posicionament dels bits en funcio de la comporta de repos
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL1.CMBGRep.SelectedIndex * 16)
			
			' Posicionament  bits per accedir a AL-R i ST-R
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL1.UcStR.CMBAlR.SelectedIndex * MASC_MAX_DESEQ_FN)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL1.UcStR.CMBStR.SelectedIndex * MASC_MAX_TENSIO_FN)
			idxV = idxV + 1
			
			' Posicionament dels bits en funcio dels parametres activat o desactivat
			modConstants.Valors(idxV) = 0 ' Inicialitzem
			' Grup de parametres de control
			If algunParamActiu(1) = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H1S
			' Camp 1
			If UCMTRL1.UCParam1.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			' The second config byte uses inverted flags: each unchecked limit sets its bit, and
			' bit 0 is set when algunParamActiu finds nothing checked. With only VFF max checked,
			' every other box sets its bit: 4 Or 8 Or 16 Or 32 Or 64 Or 128 = 252.
			If UCMTRL1.UCParam1.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			' Camp 3
			If UCMTRL1.UCParam3.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H8S
			If UCMTRL1.UCParam3.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MIN_FREQ
			' Camp 4
			If UCMTRL1.UCParam4.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FF
			' Camp 5
			If UCMTRL1.UCParam5.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FN
			' Tensio maxima neutre
			If UCMTRL1.UCParam2.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_TENSIO_FN
			idxV = idxV + 1
			
			modConstants.Valors(idxV) = 0
			' Third config byte: 2 when UCParam2's minimum is unchecked and 4 when the activation
			' box is unchecked; all other bits stay 0.
			If UCMTRL1.UCParam2.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			If UCMTRL1.UCParamCB.CBAct.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			idxV = idxV + 1
			
			' TENSIO MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL1.UCParam1.TBMaxDet.Text, UCMTRL1.UCParam1)
			' Each limit is written as detection then reset, in the order AplicaValors reads: VFF
			' max, VFF min, F max, F min, VFN max, VFN min, DFF, DFN. Disabled limits are still
			' written from their text boxes, so positions never shift.
			Call General.emplenaValorsTB(UCMTRL1.UCParam1.TBMaxRep.Text, UCMTRL1.UCParam1)
			' TENSIO MINIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL1.UCParam1.TBMinDet.Text, UCMTRL1.UCParam1)
			Call General.emplenaValorsTB(UCMTRL1.UCParam1.TBMinRep.Text, UCMTRL1.UCParam1)
			' FRECUENCIA MAXIMA
			Call General.emplenaValorsTB(UCMTRL1.UCParam3.TBMaxDet.Text, UCMTRL1.UCParam3)
			Call General.emplenaValorsTB(UCMTRL1.UCParam3.TBMaxRep.Text, UCMTRL1.UCParam3)
			' FRECUENCIA MINIMA
			Call General.emplenaValorsTB(UCMTRL1.UCParam3.TBMinDet.Text, UCMTRL1.UCParam3)
			Call General.emplenaValorsTB(UCMTRL1.UCParam3.TBMinRep.Text, UCMTRL1.UCParam3)
			
			' TENSIO MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL1.UCParam2.TBMaxDet.Text, UCMTRL1.UCParam2)
			Call General.emplenaValorsTB(UCMTRL1.UCParam2.TBMaxRep.Text, UCMTRL1.UCParam2)
			' TENSIO MINIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL1.UCParam2.TBMinDet.Text, UCMTRL1.UCParam2)
			Call General.emplenaValorsTB(UCMTRL1.UCParam2.TBMinRep.Text, UCMTRL1.UCParam2)
			' DESEQUILIBRI MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL1.UCParam4.TBMaxDet.Text, UCMTRL1.UCParam4)
			Call General.emplenaValorsTB(UCMTRL1.UCParam4.TBMaxRep.Text, UCMTRL1.UCParam4)
			' DESEQUILIBRI MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL1.UCParam5.TBMaxDet.Text, UCMTRL1.UCParam5)
			Call General.emplenaValorsTB(UCMTRL1.UCParam5.TBMaxRep.Text, UCMTRL1.UCParam5)
		End If
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 2
		If modConstants.NumReles(NodeActiu) > 1 Then
			' Relays 2 and 3 are packed exactly like relay 1, each block directly after the
			' previous one.
			Call General.emplenaValorsTB_TMR(UCTRL2, True)
			modConstants.Valors(idxV) = 0
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or UCTRL2.CMBMDet.SelectedIndex
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL2.CMBGDet.SelectedIndex * &H2S)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL2.CMBMRep.SelectedIndex * &H8S)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL2.CMBGRep.SelectedIndex * 16)
			
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL2.UcStR.CMBAlR.SelectedIndex * MASC_MAX_DESEQ_FN)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL2.UcStR.CMBStR.SelectedIndex * MASC_MAX_TENSIO_FN)
			idxV = idxV + 1
			
			modConstants.Valors(idxV) = 0
			If algunParamActiu(2) = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H1S
			If UCMTRL2.UCParam1.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			If UCMTRL2.UCParam1.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			If UCMTRL2.UCParam3.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H8S
			If UCMTRL2.UCParam3.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MIN_FREQ
			If UCMTRL2.UCParam4.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FF
			' Camp 5
			If UCMTRL2.UCParam5.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FN
			' Tensio maxima neutre
			If UCMTRL2.UCParam2.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_TENSIO_FN
			idxV = idxV + 1
			
			modConstants.Valors(idxV) = 0
			If UCMTRL2.UCParam2.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			If UCMTRL2.UCParamCB.CBAct.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			idxV = idxV + 1
			
			' TENSIO MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL2.UCParam1.TBMaxDet.Text, UCMTRL2.UCParam1)
			Call General.emplenaValorsTB(UCMTRL2.UCParam1.TBMaxRep.Text, UCMTRL2.UCParam1)
			' TENSIO MINIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL2.UCParam1.TBMinDet.Text, UCMTRL2.UCParam1)
			Call General.emplenaValorsTB(UCMTRL2.UCParam1.TBMinRep.Text, UCMTRL2.UCParam1)
			' FRECUENCIA MAXIMA
			Call General.emplenaValorsTB(UCMTRL2.UCParam3.TBMaxDet.Text, UCMTRL2.UCParam3)
			Call General.emplenaValorsTB(UCMTRL2.UCParam3.TBMaxRep.Text, UCMTRL2.UCParam3)
			' FRECUENCIA MINIMA
			Call General.emplenaValorsTB(UCMTRL2.UCParam3.TBMinDet.Text, UCMTRL2.UCParam3)
			Call General.emplenaValorsTB(UCMTRL2.UCParam3.TBMinRep.Text, UCMTRL2.UCParam3)
			
			' TENSIO MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL2.UCParam2.TBMaxDet.Text, UCMTRL2.UCParam2)
			Call General.emplenaValorsTB(UCMTRL2.UCParam2.TBMaxRep.Text, UCMTRL2.UCParam2)
			' TENSIO MINIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL2.UCParam2.TBMinDet.Text, UCMTRL2.UCParam2)
			Call General.emplenaValorsTB(UCMTRL2.UCParam2.TBMinRep.Text, UCMTRL2.UCParam2)
			' DESEQUILIBRI MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL2.UCParam4.TBMaxDet.Text, UCMTRL2.UCParam4)
			Call General.emplenaValorsTB(UCMTRL2.UCParam4.TBMaxRep.Text, UCMTRL2.UCParam4)
			' DESEQUILIBRI MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL2.UCParam5.TBMaxDet.Text, UCMTRL2.UCParam5)
			Call General.emplenaValorsTB(UCMTRL2.UCParam5.TBMaxRep.Text, UCMTRL2.UCParam5)
		End If
		' CONTROL DE LES VARIABLES DE CONFIGURACIO PER AL RELE 3
		If modConstants.NumReles(NodeActiu) > 2 Then
			Call General.emplenaValorsTB_TMR(UCTRL3, True)
			
			modConstants.Valors(idxV) = 0
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or UCTRL3.CMBMDet.SelectedIndex
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL3.CMBGDet.SelectedIndex * &H2S)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL3.CMBMRep.SelectedIndex * &H8S)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCTRL3.CMBGRep.SelectedIndex * 16)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL3.UcStR.CMBAlR.SelectedIndex * MASC_MAX_DESEQ_FN)
			modConstants.Valors(idxV) = modConstants.Valors(idxV) Or (UCMTRL3.UcStR.CMBStR.SelectedIndex * MASC_MAX_TENSIO_FN)
			idxV = idxV + 1
			
			modConstants.Valors(idxV) = 0
			If algunParamActiu(3) = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H1S
			If UCMTRL3.UCParam1.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			If UCMTRL3.UCParam1.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			If UCMTRL3.UCParam3.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H8S
			If UCMTRL3.UCParam3.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MIN_FREQ
			If UCMTRL3.UCParam4.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FF
			' Camp 5
			If UCMTRL3.UCParam5.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_DESEQ_FN
			' Tensio maxima neutre
			If UCMTRL3.UCParam2.CBMax.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or MASC_MAX_TENSIO_FN
			idxV = idxV + 1
			modConstants.Valors(idxV) = 0
			If UCMTRL3.UCParam2.CBMin.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H2S
			If UCMTRL3.UCParamCB.CBAct.Checked = False Then modConstants.Valors(idxV) = modConstants.Valors(idxV) Or &H4S
			idxV = idxV + 1
			
			' TENSIO MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL3.UCParam1.TBMaxDet.Text, UCMTRL3.UCParam1)
			Call General.emplenaValorsTB(UCMTRL3.UCParam1.TBMaxRep.Text, UCMTRL3.UCParam1)
			' TENSIO MINIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL3.UCParam1.TBMinDet.Text, UCMTRL3.UCParam1)
			Call General.emplenaValorsTB(UCMTRL3.UCParam1.TBMinRep.Text, UCMTRL3.UCParam1)
			' FRECUENCIA MAXIMA
			Call General.emplenaValorsTB(UCMTRL3.UCParam3.TBMaxDet.Text, UCMTRL3.UCParam3)
			Call General.emplenaValorsTB(UCMTRL3.UCParam3.TBMaxRep.Text, UCMTRL3.UCParam3)
			' FRECUENCIA MINIMA
			Call General.emplenaValorsTB(UCMTRL3.UCParam3.TBMinDet.Text, UCMTRL3.UCParam3)
			Call General.emplenaValorsTB(UCMTRL3.UCParam3.TBMinRep.Text, UCMTRL3.UCParam3)
			
			' TENSIO MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL3.UCParam2.TBMaxDet.Text, UCMTRL3.UCParam2)
			Call General.emplenaValorsTB(UCMTRL3.UCParam2.TBMaxRep.Text, UCMTRL3.UCParam2)
			' TENSIO MINIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL3.UCParam2.TBMinDet.Text, UCMTRL3.UCParam2)
			Call General.emplenaValorsTB(UCMTRL3.UCParam2.TBMinRep.Text, UCMTRL3.UCParam2)
			' DESEQUILIBRI MAXIMA FASE FORTA
			Call General.emplenaValorsTB(UCMTRL3.UCParam4.TBMaxDet.Text, UCMTRL3.UCParam4)
			Call General.emplenaValorsTB(UCMTRL3.UCParam4.TBMaxRep.Text, UCMTRL3.UCParam4)
			' DESEQUILIBRI MAXIMA NEUTRE
			Call General.emplenaValorsTB(UCMTRL3.UCParam5.TBMaxDet.Text, UCMTRL3.UCParam5)
			Call General.emplenaValorsTB(UCMTRL3.UCParam5.TBMaxRep.Text, UCMTRL3.UCParam5)
		End If
	End Sub
	
	'-------------------------------------------------------------------
	' ControlMenusDev=> Control de Menus, eines i control de dades a formulari
	'-------------------------------------------------------------------
	Public Sub controlMenusDev()
		' All three menus are enabled first and then narrowed by the node state.
		' fitxerCanviDispositiu disables save, save-as, recover-file, edit and send-to-device;
		' aparellNouSenseNSerie disables retrieve, send and inspector. This undoes
		' deshabilitaMenuLocal after a device exchange.
		mnuFitxer.Enabled = True
		MnuEdit.Enabled = True
		MnuComm.Enabled = True
		' Control de Menu Fitxer
		If fPresent(modConstants.NodeActiu) = enumEstatD.fitxerCanviDispositiu Then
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
		' Control de Menu Comunicacions
		If fPresent(modConstants.NodeActiu) = enumEstatD.aparellNouSenseNSerie Then
			MnuRecuperarAparell.Enabled = False
			MnuEnviarAparell.Enabled = False
			MnuInspector.Enabled = False
		Else
			MnuRecuperarAparell.Enabled = True
			MnuInspector.Enabled = True
			If fPresent(modConstants.NodeActiu) = enumEstatD.fitxerCanviDispositiu Then
				MnuEnviarAparell.Enabled = False
			Else
				MnuEnviarAparell.Enabled = True
			End If
		End If
	End Sub
	
	''' <summary>
	''' Disables the three top-level menus while a device exchange runs; controlMenusDev re-enables
	''' them afterwards according to the node state.
	''' </summary>
	Public Sub deshabilitaMenuLocal()
		' Control de Menu Fitxer
		mnuFitxer.Enabled = False
		' Control de Menu Edicio i Comunicacions
		MnuEdit.Enabled = False
		MnuComm.Enabled = False
	End Sub
	
	''' <summary>
	''' Reads the device configuration through RecuperaDades. With advice True and unsaved data, the
	''' user may cancel, save first (a failed save aborts), or carry on without saving. On success
	''' General.NouFormulari receives 3 and the model and version left in modelTmp and versioTmp. On
	''' failure the node becomes fitxerCanviDispositiu with fSalvat True, so closing will not ask to
	''' save data that was never read.
	''' </summary>
	Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
		Dim response As MsgBoxResult
		' Comprovacio de que no es vol llençar la recuperació de dades amb dades locals pendents de desar
		If advice = True Then
			If fSalvat(NodeActiu) = False Then
				response = MsgBox(Idiomes.msg(115) & vbCrLf & vbCrLf & Idiomes.msg(116), MsgBoxStyle.YesNoCancel)
				If response = MsgBoxResult.Cancel Then
					Exit Sub
				ElseIf response = MsgBoxResult.Yes Then 
					saveSpecificFile(Me.FileName)
					If fSalvat(NodeActiu) = False Then Exit Sub
				End If
			End If
		End If
		' The wait cursor, desHabilitaControlsEntrada(True) and deshabilitaMenuLocal block input
		' and menus while the attempts run.
		Me.Cursor = Cursors.WaitCursor
		' Deshabilitem els botons i control dels inputs per a la recuperació de les dades
		Inici.fPrincipal.desHabilitaControlsEntrada(True)
		deshabilitaMenuLocal()
		
		' The attempt loop works like the one in log(): it ends on a 0 result or once intents
		' reaches 4, and the empty Case branches make any other result repeat the call.
		intents = 0
		' Recuperem les dades (4 intents disponibles)
		Do While intents < 4
			Select Case RecuperaDades(False)
				Case 0
					Exit Do
				Case chQu.contCheck.errorOfset
					
				Case chQu.contCheck.errorLength
					
				Case chQu.contCheck.errorRAM
					
				Case chQu.contCheck.errorCheckSum16
					
				Case chQu.contCheck.errorCheckSum8
					
				Case chQu.contCheck.errorRES
					
			End Select
		Loop 
		' Comprovem que s'han obtingut les dades satisfactoriament
		If intents < 4 Then
			Call General.NouFormulari(3, modConstants.modelTmp, modConstants.versioTmp, "", False)
		Else
			' Error mentre s'estava recuperant les dades
			FileName = Idiomes.msg(18)
			fPresent(NodeActiu) = enumEstatD.fitxerCanviDispositiu
			fSalvat(NodeActiu) = True
			
			Me.Cursor = Cursors.Default
			MsgBox(Idiomes.msg(102))
		End If
		
		' Re-enabling happens on both paths; controlMenusDev then applies the state left above, so
		' a failed read leaves save, edit and send disabled.
		Me.Cursor = Cursors.Default
		' Habilitem els botons i control dels inputs per poder tornar a accedir a la edicio
		Inici.fPrincipal.desHabilitaControlsEntrada(False)
		General.controlBarraEinesDev()
		controlMenusDev()
	End Sub
	
	''' <summary>
	''' Validates the form, asks for confirmation, packs it with emplenaValors and sends Valors
	''' through EnviaDades with TSVP_TX and the length from General.extreuLongRAM. On success
	''' AplicaValors(False) decodes the Valors array again, so the form's fields match what was
	''' packed, while the version text is left as it was. A validation failure shows the errors and
	''' sends nothing, and a No answer does nothing.
	''' </summary>
	Public Sub sendDadesToDevice()
		' Verificació de que hi ha canvis vàlids.
        If VerificaNewDades() = False Then
            Call General.presentaErrorsEdicio(True)
        Else
			If MsgBox(Idiomes.msg(121), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				' Enviament dels valors validats per escriure a la seva RAM
				Me.Cursor = Cursors.WaitCursor
				
				' Deshabilitem els botons i control dels inputs per a l'enviament de les dades
				Inici.fPrincipal.desHabilitaControlsEntrada(True)
				deshabilitaMenuLocal()
				
				' Assignació de dades del formulari al vector de dades a enviar
				emplenaValors()
				
				intents = 0
				' Enviem les dades (4 intents disponibles)
				Do While intents < 4
					' CInt lets the result be compared with both chQu.contCheck and chQu.resultado
					' values; every outcome other than 0 repeats the call until intents reaches 4.
					Select Case CInt(EnviaDades(TSVP_TX, General.extreuLongRAM(modConstants.Model(modConstants.NodeActiu), modConstants.Versio(modConstants.NodeActiu), False)))
						Case 0
							Exit Do
						Case chQu.contCheck.errorOfset
							
						Case chQu.contCheck.errorLength
							
						Case chQu.contCheck.errorRAM
							
						Case chQu.contCheck.errorCheckSum16
							
						Case chQu.contCheck.errorCheckSum8
							
						Case chQu.contCheck.errorRES
							
						Case chQu.resultado.errorEnvio
							
						Case chQu.resultado.errorRecepcion
							
					End Select
				Loop 
				If intents < 4 Then
					' Escrivim dades del paquet a memòria del programa.
					Call AplicaValors(False)
				Else
					' Error mentre s'estava enviant les dades
					Me.Cursor = Cursors.Default
					' After a failed send nothing is decoded again, so the form keeps the values
					' the user entered.
					MsgBox(Idiomes.msg(102))
				End If
				Me.Cursor = Cursors.Default
				' Habilitem els botons i control dels inputs per poder tornar a accedir a la edicio
				Inici.fPrincipal.desHabilitaControlsEntrada(False)
				
				controlMenusDev()
			End If
		End If
	End Sub
	
	''' <summary>
	''' Validates and packs the form, then hands str to General.savefile; the save-as menu passes
	''' vbNullString. Only a non-empty path returned by savefile marks the node saved, sets FileName
	''' (which rebuilds the title) and renames the tree node. SVP_Closing and
	''' RecuperaDadesFromDevice read fSalvat afterwards to tell whether the save happened.
	''' </summary>
	Public Sub saveSpecificFile(ByVal str As String)
		Dim tFile As String
		
		If VerificaNewDades() = False Then
			General.presentaErrorsEdicio(True)
		Else
			emplenaValors()
			tFile = General.savefile(str)
			If tFile <> vbNullString Then
				fSalvat(NodeActiu) = True
				FileName = tFile
				General.modTreeViewNode(FileName, modConstants.NodeActiu)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Each relay's work-mode control gets five parameter controls, UCParam1 to UCParam3 with a
	''' min/max pair and UCParam4 and UCParam5 with a maximum only, plus the activation box.
	''' algunParamActiu, AplicaValors and emplenaValors all assume this shape, and it is set before
	''' General.carregaTabMTreballGral loads the defaults.
	''' </summary>
	Public Sub carregaTabMTreball()
		UCMTRL1.UCParam1.paramMxMn = True
		UCMTRL1.UCParam2.paramMxMn = True
		UCMTRL1.UCParam3.paramMxMn = True
		UCMTRL1.UCParam4.paramMxMn = False
		UCMTRL1.UCParam5.paramMxMn = False
		UCMTRL1.nParams = 5
		UCMTRL1.paramCB = True
		
		UCMTRL2.UCParam1.paramMxMn = True
		UCMTRL2.UCParam2.paramMxMn = True
		UCMTRL2.UCParam3.paramMxMn = True
		UCMTRL2.UCParam4.paramMxMn = False
		UCMTRL2.UCParam5.paramMxMn = False
		UCMTRL2.nParams = 5
		UCMTRL2.paramCB = True
		
		UCMTRL3.UCParam1.paramMxMn = True
		UCMTRL3.UCParam2.paramMxMn = True
		UCMTRL3.UCParam3.paramMxMn = True
		UCMTRL3.UCParam4.paramMxMn = False
		UCMTRL3.UCParam5.paramMxMn = False
		UCMTRL3.nParams = 5
		UCMTRL3.paramCB = True
		' Carrega de valors per defecte de la instancia de l'aparell, segons la configuració seleccionada al formulari
        General.carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)
	End Sub
	
	''' <summary>
	''' Builds the editor for a new instance: general info, work-mode and timer tabs, language
	''' texts, the language list, the range limits and the model-specific display layout. The four
	''' language entries must exist before AplicaValors runs, since it indexes them with vIdBlPant
	''' Mod 4. Every tab except TPLog is then disabled, so the form opens read-only until
	''' entraEnEdicio.
	''' </summary>
	Public Sub LoadInstancia()
		
		' Carrega el marc amb informació general de l'aparell.
		UCInfoGral.carregaUserControl()
		' Carrega del General dels diferents controls.
        General.carregaTabPageGeneralGral(UCInfoGral, UCInterf, UC420, False, Nothing, False, Nothing)
		
		' Carrega del Mode de Treball
		carregaTabMTreball()
		
		' Carrega Temps i comptador
		General.carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)
		
		' Carrega Etiquetes dels Textos segons Idioma
        Idiomes.canviIdiomaFormulari("SVP", modConstants.Idioma, modConstants.NodeActiu)
		TextesCaixes()
		
		' Carrega de llista d'idiomes
		UCInterf.CMBIdioma.Items.Clear()
		' Exactly four entries, three fixed and a fourth per node from QuartIdioma; their position
		' is the language index stored in bits 0-1 of vIdBlPant.
		UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
		UCInterf.CMBIdioma.Items.Add("ENGLISH")
		UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
		UCInterf.CMBIdioma.Items.Add(modConstants.QuartIdioma(modConstants.NodeActiu))
		
		'---------------------------------------------------------------------------------------------
		' Seleccionem la versió de linia pertinent segons es GAMMA: 110, 230, 400, 440, 500 o 690
		'---------------------------------------------------------------------------------------------
        selExtremsSegonsGama()
		' The communications menu is disabled when working offline or when fromLoad is set.
		If modConstants.vMFuncionament = "MF_OFFLINE" Or modConstants.fromLoad = True Then
			MnuComm.Enabled = False
		End If
		
		' Carrega i habilita del llistat de parametres del formulari, segons Dispositiu
		If modConstants.Model(modConstants.NodeActiu).Substring(3, 1).ToUpper() = "Q" Or modConstants.Model(modConstants.NodeActiu).Substring(3, 1).ToUpper() = "U" Then modCtrlCec.ctrlOpAparellCec(Me)
		
		' Only this exact model gets the per-relay voltage boxes that log() fills. The "Q" or "U"
		' test on character 3 just above does not match it, since that character is "9".
		If modConstants.Model(modConstants.NodeActiu) = "SVP93A301400" Then
			'=============  TABPAGE DISPLAY, CANVI D'ORDRE DE LES TENSIONS I VALORS -> TENSIÓ NEUTRE 3.2 93A301400 =========================
			
			UCDisplay.LblMag06.Size = New System.Drawing.Size(110, 28)
			' TBVal06, TBVal05 and TBVal04 are moved and resized, and the nine TBRL boxes are made
			' visible, so that log() has somewhere to show this model's per-relay voltages.
			UCDisplay.TBVal06.Location = New System.Drawing.Point(360, 0)
			UCDisplay.TBVal06.Size = New System.Drawing.Size(56, 30)
			
			UCDisplay.TBRL1V2N.Visible = True
			UCDisplay.TBRL1V2N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL1V1N.Visible = True
			UCDisplay.TBRL1V1N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL1V3N.Visible = True
			UCDisplay.TBRL1V3N.Size = New System.Drawing.Size(56, 40)
			
			UCDisplay.LblMag05.Size = New System.Drawing.Size(110, 28)
			UCDisplay.TBVal05.Location = New System.Drawing.Point(360, 0)
			UCDisplay.TBVal05.Size = New System.Drawing.Size(56, 30)
			
			UCDisplay.TBRL2V2N.Visible = True
			UCDisplay.TBRL2V2N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL2V1N.Visible = True
			UCDisplay.TBRL2V1N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL2V3N.Visible = True
			UCDisplay.TBRL2V3N.Size = New System.Drawing.Size(56, 40)
			
			UCDisplay.LblMag04.Size = New System.Drawing.Size(110, 28)
			UCDisplay.TBVal04.Location = New System.Drawing.Point(360, 0)
			UCDisplay.TBVal04.Size = New System.Drawing.Size(56, 30)
			
			UCDisplay.TBRL3V2N.Visible = True
			UCDisplay.TBRL3V2N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL3V1N.Visible = True
			UCDisplay.TBRL3V1N.Size = New System.Drawing.Size(56, 40)
			UCDisplay.TBRL3V3N.Visible = True
			UCDisplay.TBRL3V3N.Size = New System.Drawing.Size(56, 40)
		End If
		
		' ACTIVEM NOMES LES PESTANYES VISIBLES DEL FORMULARI
		Dim longTabControl As Integer
		Dim i As Integer
		longTabControl = TabControl.TabCount
		For i = 0 To longTabControl - 1
			' TPLog is enabled only for fitxerOberta, foraRang and fitxerNouDispositiu, while all
			' editing tabs start disabled.
			If TabControl.TabPages(i).Name <> "TPLog" Then
				TabControl.TabPages(i).Enabled = False
			Else
				If fPresent(NodeActiu) = enumEstatD.fitxerOberta Or fPresent(NodeActiu) = enumEstatD.foraRang Or fPresent(NodeActiu) = enumEstatD.fitxerNouDispositiu Then
					TabControl.TabPages(i).Enabled = True
				Else
					TabControl.TabPages(i).Enabled = False
				End If
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Switches to edit mode: the menu now offers only apply or cancel, the node is marked unsaved,
	''' and every tab except TPLog is enabled. emplenaValors first packs the current form into
	''' Valors. That snapshot is what surtDeEdicio(False) restores through AplicaValors, so it must
	''' be taken before any control changes.
	''' </summary>
	Public Sub entraEnEdicio()
		Dim longTabControl As Integer
		Dim i As Integer
		
		' Desactivem el menu MODIFICAR i activem APLICA/CANCELA
		MnuModData.Enabled = False
		MnuAplicaCanvis.Enabled = True
		MnuCancelaCanvis.Enabled = True
		
		' Indiquem que el formulari que s'està editant no està gravat.
        modConstants.fSalvat(modConstants.NodeActiu) = False
        emplenaValors()
		' Habilitem tots els Tabs per poder fer canvis de la informació del formulari.
		longTabControl = TabControl.TabCount
		For i = 0 To longTabControl - 1
			If TabControl.TabPages(i).Name <> "TPLog" Then
				TabControl.TabPages(i).Enabled = True
			Else
				TabControl.TabPages(i).Enabled = False
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Leaves edit mode. With aceptat False, the Valors snapshot from entraEnEdicio is decoded back
	''' into the controls and the checks run again with their results ignored; the node stays marked
	''' unsaved. With aceptat True the data must pass VerificaNewDades; otherwise False is returned
	''' and edit mode stays on, with its menus and tabs unchanged. Accepted values are not packed
	''' here; emplenaValors packs them at the next send or save.
	''' </summary>
	Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
		Dim longTabControl As Integer
		Dim i As Integer
		
		If aceptat = False Then
			' Tornem a assignar les dades a la presentació gràfica.
			AplicaValors(False)
			' Control a la pestanya General de la variable General de interes "NODE"
			Call UCInfoGral.controlValParametre(1)
			' Control de la variable de la pestanya GENERAL de la targeta 420
			If modConstants.es420(NodeActiu) = True Then
				' Same selection-to-control mapping as VerificaNewDades, but the results are
				' discarded on this path.
				Select Case UC420.CMBSel420.SelectedIndex
					Case 0, 1, 2 'VFF -> Icurr
						Call UC420.controlValParametre(UCMTRL1.UCParam1, 0)
					Case 3, 4, 5 ' VFN -> Vneutre
						Call UC420.controlValParametre(UCMTRL1.UCParam2, 0)
					Case 6 'DFF
						Call UC420.controlValParametre(UCMTRL1.UCParam4, 0)
					Case 7 'DFN
						Call UC420.controlValParametre(UCMTRL1.UCParam5, 0)
					Case 8 'Frequencia
						Call UC420.controlValParametre(UCMTRL1.UCParam3, 0)
				End Select
			End If
			
			' Control de Variables del rele 1
			If modConstants.NumReles(NodeActiu) > 0 Then
				' Controla i carrega els valors de treball
				Call UCMTRL1.controlValParametre()
				' Controla i carrega els valors temps
				Call UCTRL1.controlValParametre(0)
			End If
			' Control de Variables del rele 2
			If modConstants.NumReles(NodeActiu) > 1 Then
				Call UCMTRL2.controlValParametre()
				Call UCTRL2.controlValParametre(0)
			End If
			' Control de Variables del rele 3
            If modConstants.NumReles(modConstants.NodeActiu) > 2 Then
                UCMTRL3.controlValParametre()
                UCTRL3.controlValParametre(0)
            End If
		Else
			' Verificacio del contingut a guardar
			If VerificaNewDades() = False Then
				Return False
			End If
			
		End If
		
		' Habilitem els menus associats al dispositiu i que no permeten treballar en edicio.
		MnuModData.Enabled = True
		MnuAplicaCanvis.Enabled = False
		MnuCancelaCanvis.Enabled = False
		' Deshabilitem els TabPages d'edicio
		longTabControl = TabControl.TabCount
        ' TPLog is re-enabled only for fitxerOberta, foraRang and fitxerNouDispositiu; in any
        ' other state it keeps the disabled state that entraEnEdicio gave it.
        For i = 0 To longTabControl - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                If modConstants.fPresent(modConstants.NodeActiu) = General.enumEstatD.fitxerOberta Or modConstants.fPresent(modConstants.NodeActiu) = General.enumEstatD.foraRang Or modConstants.fPresent(modConstants.NodeActiu) = General.enumEstatD.fitxerNouDispositiu Then
                    TabControl.TabPages(i).Enabled = True
                End If
            End If
        Next
		
		Return True
		
	End Function
	
	Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
		' Enviar les dades a l'aparell.
		Call sendDadesToDevice()
	End Sub
	
	''' <summary>
	''' Passes the type "SVP" and the model shown in LblModel to General.recuperarFitxer.
	''' </summary>
	Private Sub mnuRecuperarFitxer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
		' Recuperar les dades d'un fitxer.
		Call General.recuperarFitxer("SVP", LblModel.Text)
	End Sub
	
	''' <summary>
	''' Saves under the current FileName, which is empty for a new node and after a device answered
	''' while in fitxerCanviDispositiu.
	''' </summary>
	Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
		' Desar les dades al fitxer.
		Call saveSpecificFile(FileName)
	End Sub
	
	''' <summary>
	''' Passes vbNullString instead of FileName, the only difference from MnuGuardar_Click.
	''' </summary>
	Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click
		' Desar les dades a un fitxer nou.
		Call saveSpecificFile(vbNullString)
	End Sub
	
	Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
		' Tanca la instància del dispositiu desallotjant les dades associades al formulari.
		Call tanca()
	End Sub
	
	''' <summary>
	''' Passes True, so unsaved data raises the save prompt before the device is read.
	''' </summary>
	Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
		' Recuperar les dades de l'aparell.
		Call RecuperaDadesFromDevice(True)
	End Sub
	
	Private Sub MnuInspector_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
		' Selecciona automàticament la pestanya de Inspector (LOG).
		TabControl.SelectedIndex = -1
		TabControl.SelectedTab = TPLog
	End Sub
	
	Private Sub MnuModData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModData.Click
		' Habilita els canvis en els controls.
		Call General.entraEnEdicioGeneral()
	End Sub
	
	Private Sub MnuAplicaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
		'Surt de la edicio aplicant els canvis sense desar-los a disc fins que no es desi
		'al disc manualment.
		Call General.surtDeEdicioGeneral(True)
		
	End Sub
	
	Private Sub MnuCancelaCanvis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
		' Fa que surti de edicio sense aplicar els canvis pendents.
		Call General.surtDeEdicioGeneral(False)
	End Sub
	
	''' <summary>
	''' On TPTimer, the timer combos of each configured relay are rebuilt, because algunParamActiu
	''' reads checkboxes that may have changed on the work-mode tab since AplicaValors last ran
	''' these helpers.
	''' </summary>
	Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
		'***************************************************************************************
		'Ens assegurem que tenim alguna TabPage seleccionada abans de tot
		'***************************************************************************************
		If TabControl.SelectedIndex = -1 Then
			Exit Sub
		End If
		'********************************
		' Control color de les caixes i els labels visibles .
		'********************************
		Call General.tabControlChanges(TabControl)
		
		If TabControl.SelectedTab.Name = "TPTimer" Then
			' CMBMDet RELE 1
			If modConstants.NumReles(modConstants.NodeActiu) > 0 Then
				Call General.TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
				Call General.AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
				Call General.AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)
			End If
			' CMBMDet RELE 2
			If modConstants.NumReles(modConstants.NodeActiu) > 1 Then
				Call General.TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
				Call General.AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
				Call General.AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
			End If
			' CMBMDet RELE 3
            If modConstants.NumReles(modConstants.NodeActiu) > 2 Then
                Call General.TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
                Call General.AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
                Call General.AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
            End If
		End If
	End Sub
	
End Class
