Public Class SNI

    ' -----------------------------------------------------------------------------------------------------------
    ' 09-10-2012
    ' -----------------------------------------------------------------------------------------------------------
    '
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ' -----------------------------------------------------------------------------------------------------
    ' CONSTANTS PRIVADES DEL FORMULARI
    ' -----------------------------------------------------------------------------------------------------
    Public Const TSNI_TX As Integer = 300
    Public Const MASC_MODULS As Integer = 1             ' Indica la posició on resideixen els bits de moduls en el byte 27 com a màscara
    ''' <summary>
    ''' Not 1 is -2, every bit set except bit 0, so And-ing a value with it clears only the module
    ''' bit.
    ''' </summary>
    Public Const NOT_MASC_MODULS As Integer = Not MASC_MODULS    ' Indica la posició on resideixen els bits de moduls en el byte 27 com a "not màscara"

    ' -----------------------------------------------------------------------------------------------------
    ' VARIABLES PRIVADES DEL FORMULARI
    ' -----------------------------------------------------------------------------------------------------
    Private sFileName As String ' Utilització de properties per AssemblyInfo de la classe SNI
    Private originalName As String ' Variable per desar el text (assemblyinfo) del formulari
    Private vMagVar As Byte
    Private vFE As String
    Private vFE1 As Byte
    Private vFE2 As Byte

    ' VARIABLES PER ALS PARAMETRES PROPIETARIS DELS MODULS I DE L'APARELL
    ' -------------------------------------------------------------------
    Public cteIng As Integer ' És la constant que aplica la manera de treballar la unitat de control: és de la mateix tipus que la del maneig d'una calculadora
    Public nDecCI As Integer    ' Nombre de decimals amb què es treballa la Constant d'Ingenieria (FE)
    Public vModuls As Byte  ' Indica els moduls instal·lats en mode binari: a 1 NOM instal·lat, a 0 PNOM (No Oberta Mai)
    ' Variables de propietats dels moduls:
    Public vPropModul1 As String
    Private vPropModul1_1 As Byte
    Private vPropModul1_2 As Byte
    Public vPropModul2 As String
    Private vPropModul2_1 As Byte
    Private vPropModul2_2 As Byte
    Public vPropModul3 As String
    Private vPropModul3_1 As Byte
    Private vPropModul3_2 As Byte
    Public vPropModul4 As String
    Private vPropModul4_1 As Byte
    Private vPropModul4_2 As Byte
    Public vPropModul5 As String
    Private vPropModul5_1 As Byte
    Private vPropModul5_2 As Byte
    Public vPropModul6 As String
    Private vPropModul6_1 As Byte
    Private vPropModul6_2 As Byte
    ' Variables de propietats dels 4 i 20 mA:
    Public vProp4mA As String
    Private vProp4mA_1 As Byte
    Private vProp4mA_2 As Byte
    Public vProp20mA As String
    Private vProp20mA_1 As Byte
    Private vProp20mA_2 As Byte
    Private vFlagLlC As Byte

    ' VARIABLES PER ALS PARAMETRES PROPIETARIS DELS RELÉS
    ' ---------------------------------------------------
    ' Variables del relè 1:
    Private vModDetecR1 As String
    Private vModReposR1 As String
    Public vDetRetardadaR1 As Boolean
    Public vRepRetardadaR1 As Boolean
    Public vTempDetecR1 As String
    Public vTempDetecR1_1 As Byte
    Public vTempDetecR1_2 As Byte
    Public vTempReposR1 As String
    Public vTempReposR1_1 As Byte
    Public vTempReposR1_2 As Byte
    ' Variables del relè 2:
    Private vModDetecR2 As String
    Private vModReposR2 As String
    Public vDetRetardadaR2 As Boolean
    Public vRepRetardadaR2 As Boolean
    Public vTempDetecR2 As String
    Public vTempDetecR2_1 As Byte
    Public vTempDetecR2_2 As Byte
    Public vTempReposR2 As String
    Public vTempReposR2_1 As Byte
    Public vTempReposR2_2 As Byte
    ' Variables del relè 3:
    Private vModDetecR3 As String
    Private vModReposR3 As String
    Public vDetRetardadaR3 As Boolean
    Public vRepRetardadaR3 As Boolean
    Public vTempDetecR3 As String
    Public vTempDetecR3_1 As Byte
    Public vTempDetecR3_2 As Byte
    Public vTempReposR3 As String
    Public vTempReposR3_1 As Byte
    Public vTempReposR3_2 As Byte

    ''' <summary>
    ''' Setting FileName also rewrites the window title from originalName, so originalName must be
    ''' captured before the first assignment.
    ''' </summary>
    Public Property FileName() As String
        Get
            FileName = sFileName
        End Get
        Set(ByVal Value As String)
            ' ------------------------------------------------------
            ' 07-03-2006
            ' Objectiu: canviar l'assemblyinfo del formulari segons el valor de sFileName
            ' ------------------------------------------------------
            ' Càrrega el valor indicat pel programa principal
            sFileName = Value

            ' Reutilitzem aquesta variable per emmetre el nombre de node
            Dim num_nodes As String = (NodeActiu + 1).ToString()
            ' Node numbers are shown 1-based and padded to two digits: NodeActiu 4 gives "05:",
            ' NodeActiu 11 gives "12:".
            If NodeActiu + 1 < 10 Then
                num_nodes = "0" & num_nodes
            End If
            num_nodes &= ":"

            ' Canvia el text del formulari. S'utilitza una variable per protegir el 
            ' títol del formulari.
            Dim nom_entrant As String
            ' A blank or empty name shows msg(16) in place of a file name.
            If Trim(sFileName) = "" Then
                Me.Text = originalName & " - " & num_nodes & msg(16)
            Else
                ' Captura tot el nom
                nom_entrant = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)
                ' captura a partir de la primera "\" buscada en ordre invers el text que interessa
                nom_entrant = Mid(sFileName, InStrRev(Replace(sFileName, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, Len(nom_entrant) - 4)
                Me.Text = originalName & " - " & num_nodes & nom_entrant
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns True only when CBMax is checked for relay 1, 2 or 3. Any other relay number, or an
    ''' unchecked box, gives the default False.
    ''' </summary>
    Public Function algunParamActiu(ByVal nRele As Integer) As Boolean
        ' -----------------------------------------------------------------------------------------------
        ' 15-02-2007
        ' Input:            Relé
        ' Output:           true -> If the relé counts with the paramactiu equal to 1
        '                   false -> If the relé hasn't got active param
        ' Objectiu:         Esbrinar com haurien de ser les caixes de temps de relés (si estan actives o no les caixes de params)
        ' -----------------------------------------------------------------------------------------------
        ' Inicialització
        ' Càlculs
        Select Case nRele
            Case 1
                If UCMTRL1.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 2
                If UCMTRL2.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
            Case 3
                If UCMTRL3.UCParam1.CBMax.Checked = True Then
                    algunParamActiu = True
                End If
        End Select

    End Function

    Private Sub SNI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ------------------------------------------------------
        ' 07-03-2006, 07-06-2010
        'InputArgs:         -
        'OutputArgs:        -
        'Modifica:          Texte del formulari
        'Objectiu:          realitzar les accions de l'event Load del formulari
        ' ------------------------------------------------------
        originalName = Me.Text
        ' originalName is captured before FileName is set, because the setter builds the title
        ' from it.
        Me.FileName = ""

        adaptaSizeScreenForm(Me, False)

        ' Ompli els valors generals i idiomàtics
        LoadInstancia()

        ' Assigna el imagelist de les fulles
        TabControl.ImageList = fPrincipal.TPagImageList

        ' Assigna  a cada pàgina les icones que li correspon (valor del ImageIndex)
        TPGral.ImageIndex = 0
        TPMTreball.ImageIndex = 1
        TPTimer.ImageIndex = 2
        TPLog.ImageIndex = 3

    End Sub

    ''' <summary>
    ''' Each Cancel answer sets e.Cancel and leaves before any file is saved or the tree node is
    ''' removed.
    ''' </summary>
    Private Sub SNI_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '-------------------------------------------------------------------------------
        ' 11-12-2008, 09-03-2012
        ' Objectiu:             Controla que no es tanqui el formulari (SNI), si hi ha
        '                       dades no desades
        '-------------------------------------------------------------------------------
        ' Declaracions
        Dim result As MsgBoxResult

        ' Preguntem si es vol desar el log
        If Not UCLog.saved Then
            result = MsgBox(msg(149) & Chr(13) & Chr(10) & msg(116), MsgBoxStyle.YesNoCancel, msg(114))
            ' Control de la resposta (descartant no continuar)
            If result = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub

            ElseIf result = MsgBoxResult.Yes Then
                UCLog.gravaLog()
            End If
        End If


        ' Preguntem si es vol desar el fitxer (si és possible)

        If saveAllFiles = 1 Then
            result = MsgBoxResult.Yes
        ElseIf saveAllFiles = 2 Then
            result = MsgBoxResult.No
        Else

            ' Aparicio normal del missatge
            If Not fSalvat(NodeActiu) Then
                result = MsgBox(msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & msg(116), MsgBoxStyle.YesNoCancel)
            End If

            ' Control de la resposta (descartant no continuar)
            If result = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Desa el fitxer, si s'ha de desar i es vol
        If Not fSalvat(NodeActiu) Then
            If result = MsgBoxResult.Yes Then
                ' Desa l'historial del formulari especificat
                saveSpecificFile(Me.FileName)
                If Not fSalvat(NodeActiu) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        End If

        ' En el cas de que es pugui tancar el formulari, eliminem les referències a l'arbre
        ' Farem una còpia per si fes falta
        Dim nodeTmp As Integer = NodeActiu
        remFormulari()
        ' Ara hem d'eliminar el node del Tree View
        eraseTreeViewNode(nodeTmp)

        If modeEdicio = True Then
            ' Si ve un altre formulari en edició, fem les adaptacions
            selConfiguracioEdicio(False)
        End If

    End Sub

    ''' <summary>
    ''' Sets defaults before a device image is applied. Only relay 1 gets a vMax here, and
    ''' AplicaValors later replaces vMax for all three relays with the module count.
    ''' </summary>
    Public Sub selExtremsSegonsGama()
        ' -----------------------------------------------------------------------------------------------------
        ' 05-02-2007
        ' Dades:            cap
        ' Assigna:          Nombre de decimals i constant d'enginyeria per a la gama "6", de 0 a 80 min i max
        ' -----------------------------------------------------------------------------------------------------
        ' Inicialitzacions
        ' Càlculs
        UCMTRL1.UCParam1.nDec = 0
        UCMTRL1.UCParam1.cteIng = 16384
        UCMTRL1.UCParam1.vMax = 80
        UCMTRL1.UCParam1.vMin = 1
        UCMTRL2.UCParam1.nDec = 0
        UCMTRL2.UCParam1.cteIng = 16384
        UCMTRL2.UCParam1.vMin = 1
        UCMTRL3.UCParam1.nDec = 0
        UCMTRL3.UCParam1.cteIng = 16384
        UCMTRL3.UCParam1.vMin = 1
        UC420.nDec = 1
        UC420.cteIng = 512
        UC420.vMin = 0
        UC420.vMax = 1000
    End Sub

    Public Sub log()
        ' ---------------------------------------------------------------------------------------------------
        ' 27-10-2006
        ' Input:            cap
        ' Output:           cap
        ' Objectiu:         llegeix les variables d'entrada del formulari SNI
        ' ---------------------------------------------------------------------------------------------------
        ' Inicialització de variables
        intents = 0 ' Inicialitza el número d'intents d'enviar dades

        ' Càlculs

        Do While intents < 4
            ' Inicialitza el buffer d'entrada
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

        ' Resulta?
        If intents < 4 Then
            Dim idxV08 As Integer
            idxV08 = 1
            ' Desaconsellem el 8è byte (Accés al menú principal) i el 26è (precisió del mag. de variable)
            If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SNI(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                Me.UCDisplay.TBVal02.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxV08), ValorsLog(idxV08 + 1)), 512, 16384.0, 1)
                idxV08 += 2
                ' cteIng and nDecCI come from the FE value last applied by AplicaValors, so the
                ' scaling of TBVal03 follows the last image loaded.
                Me.UCDisplay.TBVal03.Text = AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(idxV08), ValorsLog(idxV08 + 1)), cteIng, 16384.0, nDecCI)
                idxV08 += 2
            End If

            Me.UCDisplay.TBVal01.Text = ValorsLog(idxV08)
            idxV08 += 1
            ' Dec2Bin fills the shared bitN flags. The flags with values 8, 16 and 32 give the
            ' states of relays 1, 2 and 3.
            Dec2Bin(ValorsLog(idxV08))
            Me.UCDisplay.stRL1 = bit8
            Me.UCDisplay.stRL2 = bit16
            Me.UCDisplay.stRL3 = bit32

            ' Modifica la bandera del form per mostrar que s'ha llegit bé el form
            If fPresent(NodeActiu) = 6 Then
                FileName = ""
                fPresent(NodeActiu) = 3
                fSalvat(NodeActiu) = False
            End If
        Else
            ' On failure the form goes to state 6, and pooling stops with the button image reset
            ' to index 0.
            FileName = msg(18) ' msg(18) = "(Fitxer no reconegut)"
            fPresent(NodeActiu) = 6

            ' Advertiment:
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))

            ' Controla l'estat del Timer
            modePooling = False
            Me.UCDisplay.BtnPooling.ImageIndex = 0
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Public Sub tanca()
        ' -----------------------------------------------------------------------------------------------------
        ' 19-02-2009
        ' Objectiu:         tanca el formulari SNI
        ' -----------------------------------------------------------------------------------------------------

        ' Eliminem el formulari
        Me.Close()

    End Sub

    ''' <summary>
    ''' Every check runs even after an earlier one fails, so the result is False if any check fails.
    ''' StrDescrErrors is cleared first so text from a previous run does not carry over.
    ''' </summary>
    Public Function VerificaNewDades() As Boolean
        ' -----------------------------------------------------------------------------
        '  08-05-2007, 31-10-2008
        ' Description:  Valida els valors introduits a les caixes de text.
        ' Inputs:       cap
        ' Output:       false si hi ha algun error
        '-------------------------------------------------------------------------------
        ' Declaracions
        Dim tr As Integer
        Dim tr10 As Boolean = True
        Dim result As Boolean = True

        ' Inicialitzacions:
        StrDescrErrors = ""

        ' Comparacions amb dades del Dispositiu:
        tr10 = UCInfoGral.controlValParametre(0)
        If Not tr10 Then
            result = False
        End If

        ' Moduls:
        If vModuls <= 6 Then
            For tr = 1 To vModuls
                tr10 = UC6Moduls.controlValParametre(tr)
                If Not tr10 Then
                    result = False
                End If
            Next
        End If

        ' 420
        If es420(NodeActiu) = True Then
            tr10 = UC420.controlValParametre(1)
            If Not tr10 Then
                result = False
            End If
            tr10 = UC420.controlValParametre(2)
            If Not tr10 Then
                result = False
            End If
        End If

        ' Paràmetres:
        ' ----------
        '   RELÉ 1:
        If NumReles(NodeActiu) > 0 Then
            tr10 = UCMTRL1.controlValParametre()
            If Not tr10 Then
                result = False
            End If
            tr10 = UCTRL1.controlValParametre(0)
            If Not tr10 Then
                result = False
            End If
        End If
        '   RELÉ 2:
        If NumReles(NodeActiu) > 1 Then
            tr10 = UCMTRL2.controlValParametre()
            If Not tr10 Then
                result = False
            End If
            tr10 = UCTRL2.controlValParametre(0)
            If Not tr10 Then
                result = False
            End If
        End If
        '   RELÉ 3:
        If NumReles(NodeActiu) > 2 Then
            tr10 = UCMTRL3.controlValParametre()
            If Not tr10 Then
                result = False
            End If
            tr10 = UCTRL3.controlValParametre(0)
            If Not tr10 Then
                result = False
            End If
        End If

        ' Retorna el valor al programa principal
        VerificaNewDades = result

    End Function

    Public Sub TextesCaixes()
        ' -------------------------------------------------------------------------------
        ' 07-06-2006, 04-09-2006
        ' Processa:         tots els controls WinForms que són caixes combo i les
        '                   canvia els idiomes als ítems del combo
        ' -------------------------------------------------------------------------------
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
    ''' AplicaValors reads the device image in Valors from index 1 in a fixed order, and
    ''' emplenaValors writes it in the same order. A field added, removed or made conditional on one
    ''' side must change on the other too, or every later field shifts by the same number of bytes.
    ''' </summary>
    Public Sub AplicaValors(ByVal prenVersio As Boolean)
        ' -----------------------------------------------------------------------------------------------------
        ' 15-02-2007, 27-08-2009
        ' Input:            - array unidimensional "Valors", passat a RAM com a valors actuals del dispositiu
        '                   - idxV, que és el punter de la RAM del dispositiu
        ' Output:           -
        ' Objectiu:         extreu els valors de l'SNI
        ' -----------------------------------------------------------------------------------------------------
        ' Declaracions

        ' Inicialitzacions
        ' Refresca els valors del Node global per als altres nodes
        Me.LblModel.Text = Model(NodeActiu)
        If prenVersio = True Then
            Me.UCInfoGral.txtVersio.Text = Versio(NodeActiu)
        End If
        ' Substring(9) keeps Model from its tenth character on, so Model must have at least 9
        ' characters.
        Gama(NodeActiu) = Model(NodeActiu).Substring(9) ' Genera el valor de la gama en el global "Gama"

        ' Càlculs

        idxV = 1
        ' Obté les propietats dels Moduls (6 de 16)
        vPropModul1_2 = Valors(idxV) : idxV += 1
        vPropModul1_1 = Valors(idxV) : idxV += 1
        vPropModul2_2 = Valors(idxV) : idxV += 1
        vPropModul2_1 = Valors(idxV) : idxV += 1
        vPropModul3_2 = Valors(idxV) : idxV += 1
        vPropModul3_1 = Valors(idxV) : idxV += 1
        vPropModul4_2 = Valors(idxV) : idxV += 1
        vPropModul4_1 = Valors(idxV) : idxV += 1
        vPropModul5_2 = Valors(idxV) : idxV += 1
        vPropModul5_1 = Valors(idxV) : idxV += 1
        vPropModul6_2 = Valors(idxV) : idxV += 1
        vPropModul6_1 = Valors(idxV) : idxV += 1

        ' Obté les variables dels instruments
        ' -------------------------------------------
        ' Factor energètic
        vFE2 = Valors(idxV) : idxV += 1
        vFE1 = Valors(idxV) : idxV += 1
        ' 4 i 20 mA
        If es420(NodeActiu) = True Then
            vProp4mA_2 = Valors(idxV) : idxV += 1
            vProp4mA_1 = Valors(idxV) : idxV += 1
            vProp4mA = AgrupaHexValues(vProp4mA_2, vProp4mA_1)
            vProp20mA_2 = Valors(idxV) : idxV += 1
            vProp20mA_1 = Valors(idxV) : idxV += 1
            vProp20mA = AgrupaHexValues(vProp20mA_2, vProp20mA_1)
        End If
        ' The module count, flag, node and interface bytes follow the 4–20 mA block. That block's
        ' four bytes are present only when es420 is True.
        vModuls = Valors(idxV) : idxV += 1
        vFlagLlC = Valors(idxV) : idxV += 1
        ' Node
        vNode = Valors(idxV) : idxV += 1
        nNode(NodeActiu) = vNode

        ' Interf. Usuari:
        vIdBlPant = Valors(idxV) : idxV += 1
        vAcReLlaç = Valors(idxV) : idxV += 1
        ' Magnitud de variable:
        vMagVar = Valors(idxV) : idxV += 1
        ' Unitat de variable:
        If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            vUnitVar = Valors(idxV) : idxV += 1
        End If

        ' RELÉ 1:
        If NumReles(NodeActiu) > 0 Then
            ' Each relay block is six bytes: the detection and reposition time pairs, two config
            ' bytes, and the TBMaxDet and TBMaxRep values. The blocks for relays 2 and 3 are
            ' present only when NumReles exceeds 1 and 2.
            vTempDetecR1_2 = Valors(idxV) : idxV += 1 : vTempDetecR1_1 = Valors(idxV) : idxV += 1
            vTempReposR1_2 = Valors(idxV) : idxV += 1 : vTempReposR1_1 = Valors(idxV) : idxV += 1
            vConfigR1_1 = Valors(idxV) : idxV += 1
            vConfigR1_2 = Valors(idxV) : idxV += 1
            vModDetecR1 = Valors(idxV) : idxV += 1
            vModReposR1 = Valors(idxV) : idxV += 1
        End If
        ' RELÉ 2:
        If NumReles(NodeActiu) > 1 Then
            vTempDetecR2_2 = Valors(idxV) : idxV += 1 : vTempDetecR2_1 = Valors(idxV) : idxV += 1
            vTempReposR2_2 = Valors(idxV) : idxV += 1 : vTempReposR2_1 = Valors(idxV) : idxV += 1
            vConfigR2_1 = Valors(idxV) : idxV += 1
            vConfigR2_2 = Valors(idxV) : idxV += 1
            vModDetecR2 = Valors(idxV) : idxV += 1
            vModReposR2 = Valors(idxV) : idxV += 1
        End If
        ' RELÉ 3:
        If NumReles(NodeActiu) > 2 Then
            vTempDetecR3_2 = Valors(idxV) : idxV += 1 : vTempDetecR3_1 = Valors(idxV) : idxV += 1
            vTempReposR3_2 = Valors(idxV) : idxV += 1 : vTempReposR3_1 = Valors(idxV) : idxV += 1
            vConfigR3_1 = Valors(idxV) : idxV += 1
            vConfigR3_2 = Valors(idxV) : idxV += 1
            vModDetecR3 = Valors(idxV) : idxV += 1
            vModReposR3 = Valors(idxV) : idxV += 1
        End If

        ' Adreces miscelànies (Timer per al Pool)
        ' ---------------------------------------
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            ' Older firmware stores four address bytes here: a unit address pair, which is
            ' skipped, and then a text address pair, which is read. emplenaValors writes them in
            ' that order. The text pair is what tells capacity from volume further down.
            idxV += 2
            vAddrTxtMag_1 = Valors(idxV) : idxV += 1    ' En aquesta posició ha d'anar vAddMemVar
            vAddrTxtMag_2 = Valors(idxV) : idxV += 1
        End If


        '   valors de temps (ms)
        Me.UCInfoGral.txtNode.Text = vNode
        Me.UCInfoGral.txtNode.Enabled = False
        ' The node box is editable only when the seventh character of Model is 8.
        If Model(NodeActiu).Substring(6, 1) = 8 Then
            Me.UCInfoGral.txtNode.Enabled = True
        End If

        ' Passa a valors humans els valors de moduls
        vPropModul1 = AgrupaHexValues(vPropModul1_2, vPropModul1_1)
        Me.UC6Moduls.TBProp1.Text = AdaptaValorsVisualitzacio(vPropModul1, 512, 16384.0, 1)
        vPropModul2 = AgrupaHexValues(vPropModul2_2, vPropModul2_1)
        Me.UC6Moduls.TBProp2.Text = AdaptaValorsVisualitzacio(vPropModul2, 512, 16384.0, 1)
        vPropModul3 = AgrupaHexValues(vPropModul3_2, vPropModul3_1)
        Me.UC6Moduls.TBProp3.Text = AdaptaValorsVisualitzacio(vPropModul3, 512, 16384.0, 1)
        vPropModul4 = AgrupaHexValues(vPropModul4_2, vPropModul4_1)
        Me.UC6Moduls.TBProp4.Text = AdaptaValorsVisualitzacio(vPropModul4, 512, 16384.0, 1)
        vPropModul5 = AgrupaHexValues(vPropModul5_2, vPropModul5_1)
        Me.UC6Moduls.TBProp5.Text = AdaptaValorsVisualitzacio(vPropModul5, 512, 16384.0, 1)
        vPropModul6 = AgrupaHexValues(vPropModul6_2, vPropModul6_1)
        Me.UC6Moduls.TBProp6.Text = AdaptaValorsVisualitzacio(vPropModul6, 512, 16384.0, 1)

        ' Factor energètic
        vFE = AgrupaHexValues(vFE2, vFE1)
        Me.UCInfoGral.TBInf2.Text = AdaptaValorsVisualitzacio(vFE, 1, 1, 0)
        ' log() also uses these two values to scale TBVal03.
        cteIng = FE2CteIng_AC(vFE)
        nDecCI = FE2ndec(vFE)
        ' 4 i 20 mA:
        If es420(NodeActiu) = True Then
            Me.UC420.v4mA = vProp4mA
            Me.UC420.v20mA = vProp20mA
        End If
        ' Nombre de moduls del dispositiu
        Me.UCInfoGral.TBInf1.Text = vModuls
        ' Substitueix el valor de màxim de l'usuari per el del dispositiu emprat per acotar a tota hora els paràmetres dels relés
        Me.UCMTRL1.UCParam1.vMax = vModuls
        Me.UCMTRL2.UCParam1.vMax = vModuls
        Me.UCMTRL3.UCParam1.vMax = vModuls
        If vModuls <= 6 Then
            Me.UC6Moduls.Visible = True
            carregaTabPageGeneralGral(Me.UCInfoGral, Me.UCInterf, Me.UC420, False, Nothing, True, Me.UC6Moduls)
            ' Carrega els valors al control 6Moduls
            Me.UC6Moduls.carregausercontrol()
        Else
            Me.UC6Moduls.Visible = False
            carregaTabPageGeneralGral(Me.UCInfoGral, Me.UCInterf, Me.UC420, False, Nothing, False, Nothing)
        End If

        ' Opcions de l'Interfície d'usuari
        Me.UCInterf.CMBIdioma.SelectedIndex = -1
        ' CMBIdioma holds exactly four items, so Mod 4 keeps the index in range.
        Me.UCInterf.CMBIdioma.Text = Me.UCInterf.CMBIdioma.Items.Item(vIdBlPant Mod 4)
        Me.UCInterf.CMBBloqueig.Text = Me.UCInterf.CMBBloqueig.Items.Item(Int((vIdBlPant And &H4) / 4))
        Me.UCInterf.CMBRefresc.Text = Me.UCInterf.CMBRefresc.Items.Item(Int((vAcReLlaç And &HC) / 4))

        ' Magnitud de variable
        ' --------------------
        Dim bUnitatSIVolum As Boolean = False
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            ' Older firmware has no unit byte, so the magnitude type is taken from the stored text
            ' address pair. The capacity pair selects item 0 and the volume pair item 1. Any other
            ' pair shows the incompatibility message and, if the form was in state 1, 2 or 3,
            ' moves it to state 6.
            If vAddrTxtMag_1 = SNI_AddTxtCapacitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SNI_AddTxtCapacitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items.Item(0)
                '' cas concret en el que no es poden recuperar les dades de tipus de magnitud i unitat per a la versió 1.6.1, ja que l'adreça que ha de tenir guardat 
                '' el mètode no hi és fins a la versió 1.7.3b o 2.0)
                '' Aquest hack li dona un valor de mV (unitat per defecte en la versió 1.6.1) sempre que estigui en CAP
                Me.UCInfoGral.CMBInf5.Text = Me.UCInfoGral.CMBInf5.Items.Item(vMagVar And &H3)
            ElseIf vAddrTxtMag_1 = SNI_AddTxtVolum1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) And vAddrTxtMag_2 = SNI_AddTxtVolum2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) Then
                Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items.Item(1)
                ' In the older layout, volume units are coded as 0 or 4 in vMagVar. Dividing by 4
                ' and masking bit 0 maps 0 to item 0 and 4 to item 1.
                Me.UCInfoGral.CMBInf5.Text = Me.UCInfoGral.CMBInf5.Items.Item((vMagVar / 4) And &H1)
                bUnitatSIVolum = True
            Else
                Dim msgIncompatib As String = msg(136)
                If fPresent(NodeActiu) = 1 Or _
                    fPresent(NodeActiu) = 2 Or _
                    fPresent(NodeActiu) = 3 Then
                    msgIncompatib &= Chr(13) & Chr(10) & msg(137)
                    fPresent(NodeActiu) = 6
                End If
                msgIncompatib &= Chr(13) & Chr(10) & msg(138) & ":"
                msgIncompatib &= Chr(13) & Chr(10) & Chr(13) & Chr(10) & msg(141) & "1.6.1"
                msgIncompatib &= Chr(13) & Chr(10) & msg(142) & Model(NodeActiu) & ": " & Versio(NodeActiu)
                MsgBox(msgIncompatib)
                bUnitatSIVolum = True
            End If
        Else
            Me.UCInfoGral.CMBInf4.Text = Me.UCInfoGral.CMBInf4.Items.Item(vMagVar And &H3)
            Me.UCInfoGral.CMBInf5.Text = Me.UCInfoGral.CMBInf5.Items.Item(vUnitVar And &H3)
        End If

        ' ----- Personalització de configuracions -----
        ' Pantalla
        If bUnitatSIVolum = False Then Me.UCInterf.CMBPantalla.Text = Me.UCInterf.CMBPantalla.Items.Item(Int((vIdBlPant And &H78) / 8))

        ' ----------
        '   RELÉ 1:
        ' Recupera els valors TMR
        If NumReles(NodeActiu) > 0 Then
            Dec2Bin(vConfigR1_1)
            ' Bit 0 is inverted: CMBMDet index 0 leaves it clear, and a clear bit reads back as
            ' delayed detection. Bit 3 (value 8) works the same way for reposition. For 156: bit 0
            ' is clear, so detection is delayed; 4 is set and 2 clear, so CMBGDet item 2; 8 is
            ' set, so reposition is not delayed; 16 is set and 32 clear, so CMBGRep item 1; 128 is
            ' set, so CMBStR item 1.
            vDetRetardadaR1 = Not (bit1) ' hay retardo de detección?
            vRepRetardadaR1 = Not (bit8)
            ' Temps de DETECCIÓ:
            If Not bit2 And Not bit4 Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And Not bit4 Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(1)
            End If
            If Not bit2 And bit4 = True Then
                UCTRL1.CMBGDet.Text = UCTRL1.CMBGDet.Items.Item(2)
            End If
            ' Temps de REPOSICIÓ
            If Not bit16 And Not bit32 Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And Not bit32 Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(1)
            End If
            If Not bit16 And bit32 = True Then
                UCTRL1.CMBGRep.Text = UCTRL1.CMBGRep.Items.Item(2)
            End If

            ' Configuracions de relés
            If Not bit64 Then
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL1.UcStR.CMBAlR.Text = UCMTRL1.UcStR.CMBAlR.Items.Item(1)
            End If

            If Not bit128 Then
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL1.UcStR.CMBStR.Text = UCMTRL1.UcStR.CMBStR.Items.Item(1)
            End If

            ' Recupera els valors MTRL
            Dec2Bin(vConfigR1_2)
            ' The second config byte is an inverted flag. emplenaValors writes 0 when CBMax is
            ' checked and 1 when it is not, so a set bit 0 means the parameter is off and its
            ' boxes are disabled.
            If bit1 = True Then
                UCMTRL1.UCParam1.CBMax.Checked = False
                UCMTRL1.UCParam1.TBMaxDet.Enabled = False
                UCMTRL1.UCParam1.TBMaxRep.Enabled = False
            Else
                UCMTRL1.UCParam1.CBMax.Checked = True
                UCMTRL1.UCParam1.TBMaxDet.Enabled = True
                UCMTRL1.UCParam1.TBMaxRep.Enabled = True
            End If

            UCMTRL1.UCParam1.vMaxDet = vModDetecR1
            UCMTRL1.UCParam1.vMaxRep = vModReposR1

            ' Recupera els ticks de les caixes de temps de TMR
            TextesCaixesTempoRi(UCTRL1.CMBMDet, UCTRL1.CMBMRep, algunParamActiu(1), vDetRetardadaR1, vRepRetardadaR1)
            AnalisiCaixesTDetRi(vDetRetardadaR1, UCTRL1.CMBGDet, UCTRL1.CMBMDet, UCTRL1.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR1, UCTRL1.CMBGRep, UCTRL1.CMBMRep, UCTRL1.TBTRep)

        End If

        ' ----------
        '   RELÉ 2:
        If NumReles(NodeActiu) > 1 Then
            ' Recupera els valors TMR
            Dec2Bin(vConfigR2_1)
            vDetRetardadaR2 = Not (bit1) ' esta desactivando este bit
            vRepRetardadaR2 = Not (bit8)
            ' Temps de DETECCIÓ:
            If Not bit2 And Not bit4 Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And Not bit4 Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(1)
            End If
            If Not bit2 And bit4 = True Then
                UCTRL2.CMBGDet.Text = UCTRL2.CMBGDet.Items.Item(2)
            End If
            ' Temps de REPOSICIÓ
            If Not bit16 And Not bit32 Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And Not bit32 Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(1)
            End If
            If Not bit16 And bit32 = True Then
                UCTRL2.CMBGRep.Text = UCTRL2.CMBGRep.Items.Item(2)
            End If

            ' Configuracions de relés
            If Not bit64 Then
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL2.UcStR.CMBAlR.Text = UCMTRL2.UcStR.CMBAlR.Items.Item(1)
            End If

            If Not bit128 Then
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL2.UcStR.CMBStR.Text = UCMTRL2.UcStR.CMBStR.Items.Item(1)
            End If

            ' Recupera els valors MTRL
            Dec2Bin(vConfigR2_2)
            If bit1 = True Then
                UCMTRL2.UCParam1.CBMax.Checked = False
                UCMTRL2.UCParam1.TBMaxDet.Enabled = False
                UCMTRL2.UCParam1.TBMaxRep.Enabled = False
            Else
                UCMTRL2.UCParam1.CBMax.Checked = True
                UCMTRL2.UCParam1.TBMaxDet.Enabled = True
                UCMTRL2.UCParam1.TBMaxRep.Enabled = True
            End If

            UCMTRL2.UCParam1.vMaxDet = vModDetecR2
            UCMTRL2.UCParam1.vMaxRep = vModReposR2

            ' Recupera els ticks de les caixes de temps de TMR
            TextesCaixesTempoRi(UCTRL2.CMBMDet, UCTRL2.CMBMRep, algunParamActiu(2), vDetRetardadaR2, vRepRetardadaR2)
            AnalisiCaixesTDetRi(vDetRetardadaR2, UCTRL2.CMBGDet, UCTRL2.CMBMDet, UCTRL2.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR2, UCTRL2.CMBGRep, UCTRL2.CMBMRep, UCTRL2.TBTRep)
        End If

        ' ----------
        '   RELÉ 3:
        If NumReles(NodeActiu) > 2 Then
            ' Recupera els valors TMR
            Dec2Bin(vConfigR3_1)
            vDetRetardadaR3 = Not (bit1) ' hay retardo de detección?
            vRepRetardadaR3 = Not (bit8)
            ' Temps de DETECCIÓ:
            If Not bit2 And Not bit4 Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(0)
            End If
            If bit2 = True And Not bit4 Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(1)
            End If
            If Not bit2 And bit4 = True Then
                UCTRL3.CMBGDet.Text = UCTRL3.CMBGDet.Items.Item(2)
            End If
            ' Temps de REPOSICIÓ
            If Not bit16 And Not bit32 Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(0)
            End If
            If bit16 = True And Not bit32 Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(1)
            End If
            If Not bit16 And bit32 = True Then
                UCTRL3.CMBGRep.Text = UCTRL3.CMBGRep.Items.Item(2)
            End If

            ' Configuracions de relés
            If Not bit64 Then
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items.Item(0)
            Else
                UCMTRL3.UcStR.CMBAlR.Text = UCMTRL3.UcStR.CMBAlR.Items.Item(1)
            End If

            If Not bit128 Then
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items.Item(0)
            Else
                UCMTRL3.UcStR.CMBStR.Text = UCMTRL3.UcStR.CMBStR.Items.Item(1)
            End If

            ' Recupera els valors MTRL
            Dec2Bin(vConfigR3_2)
            If bit1 = True Then
                UCMTRL3.UCParam1.CBMax.Checked = False
                UCMTRL3.UCParam1.TBMaxDet.Enabled = False
                UCMTRL3.UCParam1.TBMaxRep.Enabled = False
            Else
                UCMTRL3.UCParam1.CBMax.Checked = True
                UCMTRL3.UCParam1.TBMaxDet.Enabled = True
                UCMTRL3.UCParam1.TBMaxRep.Enabled = True
            End If

            UCMTRL3.UCParam1.vMaxDet = vModDetecR3
            UCMTRL3.UCParam1.vMaxRep = vModReposR3

            ' Recupera els ticks de les caixes de temps de TMR
            TextesCaixesTempoRi(UCTRL3.CMBMDet, UCTRL3.CMBMRep, algunParamActiu(3), vDetRetardadaR3, vRepRetardadaR3)
            AnalisiCaixesTDetRi(vDetRetardadaR3, UCTRL3.CMBGDet, UCTRL3.CMBMDet, UCTRL3.TBTDet)
            AnalisiCaixesTRepRi(vRepRetardadaR3, UCTRL3.CMBGRep, UCTRL3.CMBMRep, UCTRL3.TBTRep)
        End If
    End Sub

    ''' <summary>
    ''' Builds the device image in Valors from the controls, field by field, in the order
    ''' AplicaValors reads it. Index 0 is not used and idxV ends one past the last byte written.
    ''' ReDim without Preserve throws away whatever Valors held before, including the image taken by
    ''' entraEnEdicio.
    ''' </summary>
    Public Sub emplenaValors()
        ' ----------------------------------------------------------------------------------------------------
        ' 15-02-2007
        ' Input:            vector que conforma l'imatge del dispositiu
        '                   - idxV, punter del vector
        ' Output:           -
        ' Objectiu:         tradueix tot el formulari a codi tècnic
        ' ----------------------------------------------------------------------------------------------------

        ' Inicialitzacions
        ReDim Valors(General.extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False))
        idxV = 1

        ' Càlculs

        ' Modificació dels valors via text dels moduls "6": 
        emplenaValorsTB(UC6Moduls.TBProp1.Text, 512, 16384, 1)
        emplenaValorsTB(UC6Moduls.TBProp2.Text, 512, 16384, 1)
        emplenaValorsTB(UC6Moduls.TBProp3.Text, 512, 16384, 1)
        emplenaValorsTB(UC6Moduls.TBProp4.Text, 512, 16384, 1)
        emplenaValorsTB(UC6Moduls.TBProp5.Text, 512, 16384, 1)
        emplenaValorsTB(UC6Moduls.TBProp6.Text, 512, 16384, 1)

        ' Factor energètic
        emplenaValorsTB(UCInfoGral.TBInf2.Text, 1, 1, 0)

        ' Ompli els valors de l'422_420
        If es420(NodeActiu) = True Then
            emplenaValorsTB(UC420.TB4mA.Text, 512, 16384, 1)
            emplenaValorsTB(UC420.TB20mA.Text, 512, 16384, 1)
        End If

        ' Nombre de moduls
        Valors(idxV) = CInt(UCInfoGral.TBInf1.Text) : idxV += 1

        ' Flag lògic de captura
        Valors(idxV) = vFlagLlC : idxV += 1

        ' Número de node
        Valors(idxV) = CInt(UCInfoGral.txtNode.Text) : idxV += 1

        '   Omple l'interface d'usuari
        ' -----------------------------
        ' Idioma, Bleig i Pantalla:
        Valors(idxV) = 0
        ' Interface byte: bits 0–1 hold the language, bit 2 the lock and bits 3–6 the screen.
        ' Language 2, lock 1 and screen 3 give 2 + 4 + 24 = 30. AplicaValors reads 30 back as 30
        ' Mod 4 = 2, (30 And 4) / 4 = 1 and (30 And &H78) / 8 = 3. The language must stay in 0–3,
        ' the lock in 0–1 and the screen in 0–15, or the fields overlap.
        Valors(idxV) = Valors(idxV) Or Me.UCInterf.CMBIdioma.SelectedIndex : Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBBloqueig.SelectedIndex * 4) : Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBPantalla.SelectedIndex * 8) : idxV += 1
        ' Refresc de lectura/escriptura i passat de imatges en el pool:
        Valors(idxV) = 0
        ' The refresh index goes in bits 2–3, and the other bits are written as 0. Index 2 gives
        ' 8, which reads back as (8 And &HC) / 4 = 2.
        Valors(idxV) = Valors(idxV) Or (Me.UCInterf.CMBRefresc.SelectedIndex * 4) : idxV += 1

        ' Magnitud de variable:
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            ' Older firmware keeps magnitude and unit in one byte. Volume is written as 0 for the
            ' first unit and 4 for the second; capacity is written as the CMBInf5 index. A type
            ' index other than 0 or 1 writes nothing here but still advances idxV.
            If UCInfoGral.CMBInf4.SelectedIndex = 1 Then
                Select Case UCInfoGral.CMBInf5.SelectedIndex
                    Case 0  ' Si s'ha triat m³
                        Valors(idxV) = 0
                    Case 1
                        Valors(idxV) = 4
                End Select
            ElseIf UCInfoGral.CMBInf4.SelectedIndex = 0 Then
                Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex
            End If
            idxV += 1

        Else
            ' Newer firmware stores the type and the unit as two separate bytes, which
            ' AplicaValors reads back masked with &H3.
            Valors(idxV) = UCInfoGral.CMBInf4.SelectedIndex : idxV += 1
            Valors(idxV) = UCInfoGral.CMBInf5.SelectedIndex : idxV += 1
        End If

        ' ----------
        '   RELÉ 1:
        If NumReles(NodeActiu) > 0 Then
            ' emplenaValorsTB_TMR must write the detection and reposition time pairs that
            ' AplicaValors reads ahead of the config bytes.
            emplenaValorsTB_TMR(Me.UCTRL1, True)
            ' Temps de detecció
            Valors(idxV) = 0
            ' Relay config byte: bit 0 holds CMBMDet, bits 1–2 CMBGDet, bit 3 CMBMRep, bits 4–5
            ' CMBGRep, bit 6 CMBAlR and bit 7 CMBStR. Example: indexes 0, 2, 1, 1, 0, 1 give 0 + 4
            ' + 8 + 16 + 0 + 128 = 156. The CMBM indexes must be 0–1 and the CMBG indexes 0–2, or
            ' they spill into the next field.
            Valors(idxV) = Valors(idxV) Or Me.UCTRL1.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGDet.SelectedIndex * 2)
            ' Temps de reposició
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL1.CMBGRep.SelectedIndex * 16)
            ' Omple els valors de la configuració de reles: alarma i start/reset
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBAlR.SelectedIndex * 64) : Valors(idxV) = Valors(idxV) Or (Me.UCMTRL1.UcStR.CMBStR.SelectedIndex * 128) : idxV += 1

            ' Omple els valors de màxim: activació, detecció i reposició
            If Me.UCMTRL1.UCParam1.CBMax.Checked = True Then
                Valors(idxV) = 0
            Else
                Valors(idxV) = 1
            End If
            idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL1.UCParam1.TBMaxDet.Text) : idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL1.UCParam1.TBMaxRep.Text) : idxV += 1
        End If

        ' ----------
        '   RELÉ 2:
        If NumReles(NodeActiu) > 1 Then
            emplenaValorsTB_TMR(Me.UCTRL2, True)
            ' Temps de detecció
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or Me.UCTRL2.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGDet.SelectedIndex * 2)
            ' Temps de reposició
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL2.CMBGRep.SelectedIndex * 16)

            ' Omple els valors de la configuració de reles: alarma i start/reset
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBAlR.SelectedIndex * 64) : Valors(idxV) = Valors(idxV) Or (Me.UCMTRL2.UcStR.CMBStR.SelectedIndex * 128) : idxV += 1

            ' Omple els valors de màxim: activació, detecció i reposició
            If Me.UCMTRL2.UCParam1.CBMax.Checked = True Then
                Valors(idxV) = 0
            Else
                Valors(idxV) = 1
            End If
            idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL2.UCParam1.TBMaxDet.Text) : idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL2.UCParam1.TBMaxRep.Text) : idxV += 1
        End If

        ' ----------
        '   RELÉ 3:
        If NumReles(NodeActiu) > 2 Then
            emplenaValorsTB_TMR(Me.UCTRL3, True)
            ' Temps de detecció
            Valors(idxV) = 0
            Valors(idxV) = Valors(idxV) Or Me.UCTRL3.CMBMDet.SelectedIndex
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGDet.SelectedIndex * 2)
            ' Temps de reposició
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBMRep.SelectedIndex * 8)
            Valors(idxV) = Valors(idxV) Or (Me.UCTRL3.CMBGRep.SelectedIndex * 16)

            ' Omple els valors de la configuració de reles: alarma i start/reset
            Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBAlR.SelectedIndex * 64) : Valors(idxV) = Valors(idxV) Or (Me.UCMTRL3.UcStR.CMBStR.SelectedIndex * 128) : idxV += 1

            ' Omple els valors de màxim: activació, detecció i reposició
            If Me.UCMTRL3.UCParam1.CBMax.Checked = True Then
                Valors(idxV) = 0
            Else
                Valors(idxV) = 1
            End If
            idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL3.UCParam1.TBMaxDet.Text) : idxV += 1
            Valors(idxV) = CInt(Me.UCMTRL3.UCParam1.TBMaxRep.Text) : idxV += 1
        End If

        ' Valors propis de l'SNI-ac
        ' -------------------------

        ' Adreces de variables de la memòria del dispositiu
        ' -------------------------------------------------
        If Versio(NodeActiu).Substring(0, 3) < vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
            ' Address bytes are written only for older firmware and only for type index 0 or 1.
            ' The unit pair chosen by CMBInf5 comes first, then the text pair that AplicaValors
            ' compares against.
            If UCInfoGral.CMBInf4.SelectedIndex = 1 Then
                Select Case UCInfoGral.CMBInf5.SelectedIndex
                    Case 0  ' Si s'ha triat m³
                        Valors(idxV) = SNI_AddUnitVolM3(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                        Valors(idxV) = SNI_AddUnitVolM32(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                    Case 1
                        Valors(idxV) = SNI_AddUnitVolDM3(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                        Valors(idxV) = SNI_AddUnitVolDM32(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                End Select
                Valors(idxV) = SNI_AddTxtVolum1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                Valors(idxV) = SNI_AddTxtVolum2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1

            ElseIf UCInfoGral.CMBInf4.SelectedIndex = 0 Then
                Select Case UCInfoGral.CMBInf5.SelectedIndex
                    Case 0  ' Si s'ha triat l
                        Valors(idxV) = SNI_AddUnitCapL(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                        Valors(idxV) = SNI_AddUnitCapL2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                    Case 1
                        Valors(idxV) = SNI_AddUnitCapDL(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                        Valors(idxV) = SNI_AddUnitCapDL2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                    Case 2
                        Valors(idxV) = SNI_AddUnitCapHL(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                        Valors(idxV) = SNI_AddUnitCapHL2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                End Select
                Valors(idxV) = SNI_AddTxtCapacitat1(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1
                Valors(idxV) = SNI_AddTxtCapacitat2(tDevice(NodeActiu), nModVerTROM(NodeActiu)) : idxV += 1

            End If

        End If

    End Sub

    Public Sub controlMenusDev()
        ' ---------------------------------------------------------------------------
        ' 03-05-2012
        'Inputs				
        'Outputs			cap
        'Verifica:			Activitats de la barra de menu de dispositiu
        'Objectiu			Controlar la presencia de com
        ' ---------------------------------------------------------------------------

        ' *************************
        '   Verificació d'eines
        ' *************************

        ' Controla l'estat del sistema de menús del SNI
        ' ---------------------------------------------
        ' Abans que res, activa tots els menús
        mnuFitxer.Enabled = True
        MnuEdit.Enabled = True
        MnuComm.Enabled = True
        ' Verifica l'estat de Fitxer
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

        ' Verifica l'estat de Comunicació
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

    ' Deshabilita les acctivitats de tots els menús locals del formulari
    Public Sub deshabilitaMenuLocal()
        '-------------------------------------------------------------------------------
        ' 07-06-2010, 09-10-2011
        ' Objectiu:             Deshabilita els menús locals del formulari
        '-------------------------------------------------------------------------------
        mnuFitxer.Enabled = False
        MnuEdit.Enabled = False
        MnuComm.Enabled = False
    End Sub

    ''' <summary>
    ''' With advice True, unsaved changes are asked about first. Yes saves and continues, No
    ''' continues without saving, and Cancel returns before anything is disabled.
    ''' </summary>
    Public Sub RecuperaDadesFromDevice(ByVal advice As Boolean)
        ' ---------------------------------------------------------------------------
        ' 04-01-2007
        'Objectiu:  Recupera les dades de l'aparell i en mostra el formulari
        ' ---------------------------------------------------------------------------
        ' Declaracions
        Dim result As MsgBoxResult

        ' Si hi ha la crida amb l'advertiment...
        If advice = True Then

            If Not fSalvat(NodeActiu) Then
                result = MsgBox(msg(115) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & msg(116), MsgBoxStyle.YesNoCancel)

                ' Comportament per als botons de MsgBox
                ' Si l'usuari vol desar l'actual:
                If result = MsgBoxResult.Yes Then
                    saveSpecificFile(Me.FileName)
                    If Not fSalvat(NodeActiu) Then Exit Sub
                ElseIf result = MsgBoxResult.Cancel Then
                    ' No fa res i surt de la rutina, tal i com havia entrat.
                    ' Si no vol desar el formulari se segueix amb la recuperació de l'aparell
                    Exit Sub
                End If

            End If
        End If

        ' Deshabilitem el programa principal
        Me.Cursor = Cursors.WaitCursor
        ' The main window stays disabled until desHabilitaControlsEntrada(False) below, and the
        ' local menus until controlMenusDev.
        fPrincipal.desHabilitaControlsEntrada(True)

        ' Desactiva el menú de formulari (Fitxer-Edició...)
        deshabilitaMenuLocal()

        ' Inicialització de variables
        intents = 0 ' Inicialitza el número d'intents d'enviar dades

        ' Only a result of 0, or intents reaching 4, ends this loop. Other results take no action
        ' here.
        Do While intents < 4
            ' Inicialitza el buffer d'entrada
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

            ' Mostra el formulari:
            NouFormulari(3, modelTmp, versioTmp, "", False)
        Else
            FileName = msg(18) ' msg(18) = "(Fitxer no reconegut)"
            fPresent(NodeActiu) = 6
            ' A failed read marks the node as saved, so closing does not ask to save the
            ' unrecognised form.
            fSalvat(NodeActiu) = True

            ' Advertiment:
            Me.Cursor = Cursors.Default
            MsgBox(msg(102))

        End If
        Me.Cursor = Cursors.Default

        ' Habilitem el programa principal
        fPrincipal.desHabilitaControlsEntrada(False)

        ' Controla la barra d'eines
        controlBarraEinesDev()

        ' Controla les activitats al menú de dispositiu
        controlMenusDev()

    End Sub

    ''' <summary>
    ''' Nothing is sent unless VerificaNewDades passes. On failure the errors are shown and the
    ''' method returns.
    ''' </summary>
    Public Sub sendDadesToDevice()
        '-------------------------------------------------------------------------------
        ' 22-10-2006, 12-10-2007, 09-03-2011, 16-12-2011, 09-03-2012
        ' Objectiu:             Envia les dades de l'SNI a la unitat de control
        '-------------------------------------------------------------------------------

        ' Fa verificacions
        If Not VerificaNewDades() Then
            presentaErrorsEdicio(True)
            Exit Sub
        End If

        ' Pregunta si ho vol enviar
        If MsgBox(msg(121), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Deshabilitem el programa principal
            Me.Cursor = Cursors.WaitCursor
            fPrincipal.desHabilitaControlsEntrada(True)

            ' Desactiva el menú de formulari (Fitxer-Edició...)
            deshabilitaMenuLocal()

            ' Empleni els valors de la barra de moduls:
            emplenaValors()

            ' Inicialització de variables
            intents = 0 ' Inicialitza el número d'intents d'enviar dades

            ' Càlculs
            Do While intents < 4
                ' Inicialitza el buffer d'entrada
                ' La longitud de les dades en camp RAM es determina a cada intent
                Select Case CInt(EnviaDades(TSNI_TX, extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)))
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

            ' After a successful send the form is repainted from Valors, and the version box is
            ' left unchanged.
            If intents < 4 Then
                ' Enviament OK! S'ha de tornar a copiar les dades de RAM en formulari
                AplicaValors(False)
            Else
                Me.Cursor = Cursors.Default
                ' Advertiment:
                MsgBox(msg(102))
            End If

            ' Habilitem el programa principal
            Me.Cursor = Cursors.Default
            fPrincipal.desHabilitaControlsEntrada(False)

            ' Turns back on the local menus that deshabilitaMenuLocal switched off above.
            controlMenusDev()

        End If

    End Sub

    ''' <summary>
    ''' Validation runs first, and nothing is written when it fails. str is passed to savefile as
    ''' given; MnuGuardarCom passes Nothing.
    ''' </summary>
    Public Sub saveSpecificFile(ByVal str As String)
        ' -------------------------------------------------------------------------------
        ' Processa:         verifica i desa les dades del formulari a fitxer
        ' -------------------------------------------------------------------------------
        If Not VerificaNewDades() Then
            presentaErrorsEdicio(True)
        Else
            emplenaValors()
            Dim nomFitxer As String = savefile(str)
            ' VB compares a String with Nothing as an empty string, so both Nothing and "" leave
            ' the node unsaved and the title unchanged.
            If nomFitxer <> Nothing Then
                fSalvat(NodeActiu) = True
                FileName = nomFitxer
                modTreeViewNode(FileName, NodeActiu)
            End If
        End If
    End Sub

    Public Sub carregaTabMTreball()
        ' -------------------------------------------------------------------------------
        ' Processa:         carrega la pàgina del mode de treball
        ' -------------------------------------------------------------------------------
        UCMTRL1.nParams = 1
        UCMTRL1.UCParam1.paramMxMn = False
        UCMTRL2.nParams = 1
        UCMTRL2.UCParam1.paramMxMn = False
        UCMTRL3.nParams = 1
        UCMTRL3.UCParam1.paramMxMn = False
        carregaTabMTreballGral(UCMTRL1, UCMTRL2, UCMTRL3)
    End Sub

    Public Sub LoadInstancia()
        ' -------------------------------------------------------------------------------
        ' Processa:         omple els valors generals i idiomàtics del formulari
        ' -------------------------------------------------------------------------------

        UCInfoGral.carregaUserControl()
        carregaTabMTreball()
        carregaTabTmpGral(UCTRL1, UCTRL2, UCTRL3)
        canviIdiomaFormulari("SNI", Idioma, NodeActiu)
        TextesCaixes()

        ' Idiomes de l'aparell
        UCInterf.CMBIdioma.Items.Clear()
        ' Exactly four language items are added. AplicaValors indexes them with vIdBlPant Mod 4,
        ' and emplenaValors writes the selected index into bits 0–1.
        UCInterf.CMBIdioma.Items.Add("ESPAÑOL")
        UCInterf.CMBIdioma.Items.Add("ENGLISH")
        UCInterf.CMBIdioma.Items.Add("FRANÇAIS")
        UCInterf.CMBIdioma.Items.Add(QuartIdioma(NodeActiu))

        selExtremsSegonsGama()

        ' Communication is disabled when running offline or when fromLoad is True.
        If vMFuncionament = "MF_OFFLINE" Or fromLoad = True Then
            MnuComm.Enabled = False
        End If

        ' Habilita només la pàgina del Log, si hi ha dades
        Dim i As Integer
        ' Only the log tab can start enabled, and only in states 1, 2 and 3. Entering edit mode
        ' enables the others.
        For i = 0 To TabControl.TabCount - 1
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
        ' -------------------------------------------------------------------------------
        ' Processa:         posa el formulari en mode edició
        ' -------------------------------------------------------------------------------
        MnuModData.Enabled = False
        MnuAplicaCanvis.Enabled = True
        MnuCancelaCanvis.Enabled = True
        fSalvat(NodeActiu) = False
        ' Cancel restores this image through AplicaValors(False) in surtDeEdicio. Cancel only
        ' returns to the values seen on entry if Valors is not rebuilt from the controls while
        ' editing.
        emplenaValors()

        Dim i As Integer
        ' While editing, every tab except the log is enabled and the log is disabled.
        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = True
            Else
                TabControl.TabPages(i).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' When the new data fail validation, returns False without leaving edit mode; menus and tabs
    ''' stay as they are.
    ''' </summary>
    Public Function surtDeEdicio(ByVal aceptat As Boolean) As Boolean
        ' -------------------------------------------------------------------------------
        ' Processa:         surt del mode edició, aplicant o cancel·lant els canvis
        ' Output:           false si les dades no són vàlides
        ' -------------------------------------------------------------------------------

        If Not aceptat Then
            ' Restaura els valors anteriors
            AplicaValors(False)
            UCInfoGral.controlValParametre(1)
            UCInfoGral.controlValParametre(2)
            UCInfoGral.controlValParametre(3)
            If es420(NodeActiu) = True Then UC420.controlValParametre(0)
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
            If Not VerificaNewDades() Then Return False
        End If

        MnuModData.Enabled = True
        MnuAplicaCanvis.Enabled = False
        MnuCancelaCanvis.Enabled = False

        Dim i As Integer
        For i = 0 To TabControl.TabCount - 1
            If TabControl.TabPages(i).Name <> "TPLog" Then
                TabControl.TabPages(i).Enabled = False
            Else
                ' The log tab is enabled again only for states 1–3. Otherwise it stays disabled,
                ' as entraEnEdicio left it.
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then TabControl.TabPages(i).Enabled = True
            End If
        Next

        Return True
    End Function

    Private Sub mnuEnviarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEnviarAparell.Click
        ' -------------------------------------------------------------------------------
        ' 15-02-2007, 16-12-2011
        ' Processa:         envia les dades del node actiu a la unitat de control
        '-------------------------------------------------------------------------------
        sendDadesToDevice()
    End Sub

    Private Sub mnuRecuperarFitxer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRecuperar.Click
        ' -------------------------------------------------------------------------------
        '15-02-2007
        ' Processa:         recupera un fitxer
        ' -------------------------------------------------------------------------------
        recuperarFitxer("SNI", Me.LblModel.Text)
    End Sub

    Private Sub MnuGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardar.Click
        ' ---------------------------------------------------------------------------
        ' 11-12-2008
        'Objectiu:          Desa el formulari al fitxer actual
        ' ---------------------------------------------------------------------------
        saveSpecificFile(Me.FileName)
    End Sub

    Private Sub MnuGuardarCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuardarCom.Click

        saveSpecificFile(Nothing)
    End Sub

    Private Sub MnuTancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTancar.Click
        ' ---------------------------------------------------------------------------
        ' 25-07-2006
        'Objectiu:          Tanca el formulari
        ' ---------------------------------------------------------------------------
        tanca()
    End Sub

    Private Sub mnuRecuperarAparell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRecuperarAparell.Click
        ' -------------------------------------------------------------------------------
        '19-10-2006
        ' Processa:         recupera les dades de l'aparell
        ' -------------------------------------------------------------------------------
        RecuperaDadesFromDevice(True)
    End Sub

    Private Sub MnuInspector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInspector.Click
        ' ---------------------------------------------------------------------------------------
        ' 05-10-2006, 25-04-2011
        ' Processa:         dona entrada al registre INSPECTOR 09-10-2012
        ' ---------------------------------------------------------------------------------------
        TabControl.SelectedIndex = -1
        TabControl.SelectedTab = TPLog
    End Sub

    Private Sub MnuModData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModData.Click
        ' -------------------------------------------------------------------------------
        '25-07-2006, 04-09-2006
        ' Processa:         Obre el formulari en mode modificació
        '-------------------------------------------------------------------------------
        entraEnEdicioGeneral()
    End Sub

    Private Sub MnuAplicaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAplicaCanvis.Click
        ' -------------------------------------------------------------------------------
        '24-11-2006, 04-09-2006
        ' Processa:         Surt del mode modificació aplicant els canvis
        '-------------------------------------------------------------------------------
        surtDeEdicioGeneral(True)
    End Sub

    Private Sub MnuCancelaCanvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancelaCanvis.Click
        ' -------------------------------------------------------------------------------
        ' 24-11-2006, 04-09-2006
        ' Processa:         Surt del mode modificació cancel·lant els canvis
        '-------------------------------------------------------------------------------
        surtDeEdicioGeneral(False)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        ' ---------------------------------------------------------------------------------------
        ' 31-05-2006, 15-02-2007, 05-10-2011
        ' Objectiu:         deshabilita els menus pel Log i el Quadre de comandament
        ' ---------------------------------------------------------------------------------------
        ' Abans que res cal determinar que el valor "-1" identifica que encara no hi ha cap pestanya seleccionada
        If TabControl.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Gestiona les activitats de processament d'elements massius del formulari
        tabControlChanges(TabControl)

        ' Control de la pàgina del timer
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

End Class
