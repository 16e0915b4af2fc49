' Drives a serial exchange with a controller chosen by node: RecuperaDades reads its configuration
' block, LogDades reads its log block and EnviaDades writes a configuration block back. Each opens
' with the node address followed by command bytes, sending the next byte only after the controller
' echoes the previous one. In the full form it then waits for OK and reads a 26-byte header before
' the data frame. Received bytes are taken from the shared queue Cua between Sortida and Entrada.
' Timeouts work by starting TComm and polling FinalTComm while DoEvents keeps the UI and port
' events running, and results return as COMM_ codes with intents counting failed attempts.
Option Strict Off
Option Explicit On

Module modComunicacions

#Region "GESTIÓ DE LAS COMUNICACIONES"

    '----------------------------------------------------------------------------
    'FUNCIÓ GENÉRICA PER ESPERAR UN TEMPS ( ms )
    '----------------------------------------------------------------------------
    Public FinalTRetard As Boolean
    ''' <summary>
    ''' Clears FinalTRetard, starts TRetard with interval t and pumps DoEvents until the flag turns
    ''' True again, so the UI keeps responding while the caller is held. EnviaDades uses it for the
    ''' pause after each byte it sends.
    ''' </summary>
    Public Sub Retard(ByVal t As Integer)
        FinalTRetard = False
        Inici.fPrincipal.TRetard.Interval = t
        Inici.fPrincipal.TRetard.Start()
        Do While Not FinalTRetard
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    '----------------------------------------------------------------------------
    'PROCEDIMENT PER LA TRANSMISSIÓ DE CARÀCTERS
    '----------------------------------------------------------------------------

    Public Const BitRate As Integer = 9600
    ''' <summary>
    ''' With InputLen and RThreshold of 1, each Input read returns one character and the port raises
    ''' an event for every character received.
    ''' </summary>
    Public Const InputLength As Integer = 1
    Public Const RThreshold As Integer = 1
    ''' <summary>
    ''' PAR and IMPAR hold the same Boolean values as DADA and ADREÇA, so in LogDades passing PAR to
    ''' EnviaCar sends a data byte and IMPAR an address byte.
    ''' </summary>
    Public Const PAR As Boolean = False
    Public Const IMPAR As Boolean = True
    Public Const ADREÇA As Boolean = True
    Public Const DADA As Boolean = False

    ''' <summary>
    ''' Single-byte protocol codes: ECO and OK are compared with received bytes, while OK, CERR,
    ''' CINI, CDOS and CTRE are sent. The command byte after CTRE is CCMA in RecuperaDades, CCMB in
    ''' EnviaDades and CCMC in LogDades, and CINC is used for LogDades' short request.
    ''' </summary>
    Public Const ECO As Integer = 170
    Public Const OK As Integer = 90
    Public Const KO As Integer = 165
    Public Const CERR As Integer = 240
    Public Const CINI As Integer = 85
    Public Const CDOS As Integer = 68
    Public Const CTRE As Integer = 66
    Public Const CCMA As Integer = 51
    Public Const CCMB As Integer = 102
    Public Const CCMC As Integer = 119
    Public Const CCMD As Integer = 34
    Public Const CINC As Integer = 34

    ''' <summary>
    ''' NBYTES_REF is the length of the header read after OK; MAX_LONG_CUA + 1 is the upper index of
    ''' Cua.
    ''' </summary>
    Public Const MAX_LONG_CUA As Integer = 4000
    Public Const NBYTES_REF As Integer = 26
    ' No és ben bé el TimeOut necessari entre caràcters, però fem servir 
    '   aquest per defecte.
    Public Const TCONF As Integer = 400 'MS
    ''' <summary>
    ''' Timeouts in ms for TComm: THANDSHAKE covers the whole echo handshake, TREF the whole header
    ''' read in EnviaDades and TPOST_REF the gap between consecutive data bytes, because the data
    ''' loops restart TComm after every byte.
    ''' </summary>
    Public Const TREF As Integer = 800
    Public Const THANDSHAKE As Integer = 1500
    Public Const TPOST_HANDSHAKE As Integer = 400
    Public Const TPOST_REF As Integer = 200

    ''' <summary>
    ''' Result codes returned by the three exchange functions; a path that never assigns the result
    ''' returns 0, which is COMM_SUCCESS. Some of these constants also serve as plain numbers:
    ''' COMM_ERROR_GAMES (12) and COMM_ERROR_TIPUS (13) as header substring offsets and lengths,
    ''' COMM_ERROR_MODELS (10) as the Retard delay, and COMM_ERROR_VERSIONS (11) as a message index,
    ''' so changing them changes those uses too.
    ''' </summary>
    Public Const COMM_SUCCESS As Integer = 0
    Public Const COMM_HS As Integer = 1
    Public Const COMM_TOHS As Integer = 2
    Public Const COMM_CODI As Integer = 3
    Public Const COMM_REF_LENGTH As Integer = 4
    Public Const COMM_DATALENGTH As Integer = 5
    Public Const COMM_CHECKSUM As Integer = 6
    Public Const COMM_TOCONF As Integer = 7
    Public Const COMM_NOTCONF As Integer = 8
    Public Const COMM_STOPSEARCHING As Integer = 9
    Public Const COMM_ERROR_MODELS As Integer = 10
    Public Const COMM_ERROR_VERSIONS As Integer = 11
    Public Const COMM_ERROR_GAMES As Integer = 12
    Public Const COMM_ERROR_TIPUS As Integer = 13

    ''' <summary>
    ''' Writes one byte to CanalCom. In segonsDadaAddr parity mode it first sets the port parity so
    ''' the parity bit marks the byte type: address bytes always get a parity bit of 1 and data
    ''' bytes a parity bit of 0. Example: Caracter 3 has two set bits, so ParsImpars ends False, and
    ''' as an address it goes out with odd parity, giving parity bit 1 and three ones in total. In
    ''' other modes the port settings are left unchanged.
    ''' </summary>
    Public Sub EnviaCar(ByVal Caracter As Byte, ByVal tipus As Boolean)
        Dim ParsImpars As Boolean
        Dim binCar As String
        Dim i As Byte

        If ctrlParitat(NodeActiu) = typeCtrlParitat.segonsDadaAddr Then
            ' alterna Par/Impar en funció que la dada sigui 0 ò 1

            ParsImpars = False
            i = 0
            Do
                ' Toggles once for each set bit, so ParsImpars ends True exactly when Caracter has
                ' an odd number of ones.
                If (Caracter And 2 ^ i) = 2 ^ i Then
                    ParsImpars = Not ParsImpars
                End If
                i += CByte(1)
            Loop Until i > 7
            If tipus = ADREÇA Then
                If ParsImpars = PAR Then _
                    Inici.fPrincipal.CanalCom.Settings = BitRate & ",o,8,1" Else _
                   Inici.fPrincipal.CanalCom.Settings = BitRate & ",e,8,1"
            Else
                If ParsImpars = PAR Then _
                 Inici.fPrincipal.CanalCom.Settings = BitRate & ",e,8,1" Else _
                 Inici.fPrincipal.CanalCom.Settings = BitRate & ",o,8,1"
            End If

        End If

        ' Output takes a string, so the byte is turned into a one-character string.
        binCar = CStr(Chr(Caracter))
        Inici.fPrincipal.CanalCom.Output = binCar

    End Sub

    '----------------------------------------------------------------------------
    'FUNCIÓ DE RECEPCIÓ DES DE EL CONVERTIDOR RS-485
    '----------------------------------------------------------------------------

    Public Cua(4001) As Byte  '(MAX_LONG_CUA + 1)
    ''' <summary>
    ''' The loops treat Entrada &lt;&gt; Sortida as at least one unread byte waiting at
    ''' Cua(Sortida). Every exchange resets both to 0, and the shown reads only ever advance
    ''' Sortida, so each exchange reads the queue from index 0 upward.
    ''' </summary>
    Public Entrada As Integer
    Public Sortida As Integer
    Public Contador As Byte
    ''' <summary>
    ''' Checksum sums data bytes as an Integer and is masked to its low byte before comparison;
    ''' ChecksumA and ChecksumB hold the check bytes taken from the end of a received frame.
    ''' </summary>
    Public Checksum As Integer
    Public ChecksumA As Byte
    Public ChecksumB As Byte
    Public FinalTrama As Boolean
    ''' <summary>
    ''' Timeout flag for TComm: each wait clears it, starts TComm and loops until the flag turns
    ''' True or the expected bytes arrive.
    ''' </summary>
    Public FinalTComm As Boolean
    Public IdiomaModel As String

    ''' <summary>
    ''' Untyped, so it holds whatever the caller assigns; it is converted with CShort when the port
    ''' is opened.
    ''' </summary>
    Public PortNumber

    ''' <summary>
    ''' Reads the active node's configuration into Valors(1..n) and its model and version into
    ''' modelTmp and versioTmp. With searching True, the caller has already opened the port and it
    ''' stays open afterwards, and the received model is not checked against Model(NodeActiu). Every
    ''' wait also polls stopSearching, which ends the call with COMM_STOPSEARCHING.
    ''' </summary>
    Public Function RecuperaDades(ByVal searching As Boolean) As Integer
        Dim j As Integer
        Dim CompletaRef As String

        Dim resultatControlTipus As Integer
        Dim j_long As Integer

        Dim BytesInici(5) As Byte      'Bytes enviats per obrir la comunicació amb el controlador especificant la referència de la màquina

        ' Resetting the queue makes the first reply of this exchange appear at Cua(0).
        Contador = 0
        Entrada = 0
        Sortida = 0

        ' The first byte is the node index plus one, sent as an address byte; the other four
        ' follow, one per echo.
        BytesInici(0) = CByte(NodeActiu + 1)
        BytesInici(1) = CINI
        BytesInici(2) = CDOS
        BytesInici(3) = CTRE
        BytesInici(4) = CCMA

        If Not searching Then
            Inici.fPrincipal.CanalCom.CommPort = CShort(PortNumber)

            ' 9600 baud, odd parity, 8 data bits, 1 stop bit; EnviaCar may change the parity byte
            ' by byte in segonsDadaAddr mode.
            Inici.fPrincipal.CanalCom.Settings = BitRate & ",o,8,1"
            Inici.fPrincipal.CanalCom.InputLen = InputLength
            Inici.fPrincipal.CanalCom.RThreshold = RThreshold
            Inici.fPrincipal.CanalCom.InputMode = 0
            ' An empty ParityReplace keeps a byte received with a parity error from being replaced
            ' by another character.
            Inici.fPrincipal.CanalCom.ParityReplace = ""
            Inici.fPrincipal.CanalCom.PortOpen = True 'Obre el port de comunicacions en mode ASCII
        End If

        ' 7 - "Obrint comunicació"
        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(7)

        'Envia codi per pasar el aparell a mode remot
        EnviaCar(BytesInici(0), True)
        ' THANDSHAKE bounds the whole handshake; the timer is not restarted after each echo.
        FinalTComm = False
        Inici.fPrincipal.TComm.Interval = THANDSHAKE
        Inici.fPrincipal.TComm.Start()

        ' Each ECO advances Contador and sends the next byte: echo 1 sends CINI, echo 2 CDOS, echo
        ' 3 CTRE and echo 4 CCMA, after which the loop ends. Any other byte means another device
        ' answered, so the exchange ends with COMM_HS.
        Do While Contador < 4 And Not FinalTComm And Not stopSearching
            System.Windows.Forms.Application.DoEvents()
            If Entrada <> Sortida Then
                If Cua(Sortida) = ECO Then
                    Sortida += 1
                    Contador = CByte(Contador + 1)

                    ' After two echoes, a node whose parity mode is still perDecidir is set to
                    ' fixeOdd.
                    If Contador = 2 And ctrlParitat(NodeActiu) = typeCtrlParitat.perDecidir Then _
                       ctrlParitat(NodeActiu) = typeCtrlParitat.fixeOdd

                    EnviaCar(BytesInici(Contador), DADA)
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(0)

                Else
                    ' Ens hem equivocat en adreçar, ja que m'estem comunicant 
                    '   amb una altre màquina.
                    ' Teniu en compte que si envio un acumulador a una màquina
                    '   incorrecta, aquesta màquina, si s'ha de comunicar
                    '   amb RS232 es pot espatllar
                    '5 - "No rep Eco"
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(5)
                    intents += CByte(1)
                    RecuperaDades = COMM_HS
                    GoTo TancaPort
                End If
            End If
        Loop
        ' Exit reasons are ranked: a stop request beats a timeout, and only four echoes lead on to
        ' the OK check.
        Inici.fPrincipal.TComm.Stop()

        If stopSearching Then
            RecuperaDades = COMM_STOPSEARCHING
        ElseIf Contador < 4 Then
            Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(17)
            intents += CByte(1)
            RecuperaDades = COMM_TOHS
        Else
            'Reseteja el temporitzador que controla el temps que esperem un carácter
            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = 1000
            Inici.fPrincipal.TComm.Start()
            ' Allows up to 1 s for the controller's reply to the command; the byte at Sortida is
            ' then compared with OK.
            Do While Entrada = Sortida And Not FinalTComm And Not stopSearching
                'Espera 1 segon com a màxim (1000 ms) la recepció del carácter
                System.Windows.Forms.Application.DoEvents()
            Loop
            Inici.fPrincipal.TComm.Stop()
            If stopSearching Then
                RecuperaDades = COMM_STOPSEARCHING
            Else

                If Cua(Sortida) = OK Then
                    Sortida += 1
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(3)
                Else
                    ' Missatge "Connexió rebutjada"
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(4)
                    intents += CByte(1)
                    RecuperaDades = COMM_CODI
                    GoTo TancaPort
                End If

                'Rep dades:
                'Reseteja el temporitzador
                CompletaRef = ""

                ' The 26-byte header gets a single 10 s window in total.
                Contador = 0
                FinalTComm = False
                Inici.fPrincipal.TComm.Interval = 10000
                Inici.fPrincipal.TComm.Start()

                Do While Contador < NBYTES_REF And Not FinalTComm And Not stopSearching
                    System.Windows.Forms.Application.DoEvents()
                    If Entrada <> Sortida Then
                        CompletaRef = CompletaRef & Chr(Cua(Sortida))
                        Sortida += 1
                        Contador = CByte(Contador + 1)
                    End If
                Loop
                Inici.fPrincipal.TComm.Stop()
                If stopSearching Then
                    RecuperaDades = COMM_STOPSEARCHING
                ElseIf Contador < NBYTES_REF Then
                    ' Missatge "No rebo tota la capsalera":
                    EnviaCar(CERR, False)
                    ' An incomplete header is answered with CERR before the call returns
                    ' COMM_REF_LENGTH.
                    RecuperaDades = COMM_REF_LENGTH
                    intents += 1
                Else
                    'Model / Versió
                    modelTmp = CompletaRef.Substring(0, COMM_ERROR_GAMES)
                    ' The model comes from characters 0–11, and the version from the 13 characters
                    ' starting at index 13 (indices 13–25), both trimmed; character 12 is not
                    ' used.
                    modelTmp = modelTmp.Trim

                    versioTmp = CompletaRef.Substring(COMM_ERROR_TIPUS, COMM_ERROR_TIPUS)
                    versioTmp = versioTmp.Trim

                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(69)
                    ' Missatge "Rebuda connexió"
                    EnviaCar(OK, False)

                    ' After acknowledging the header with OK, this waits up to 1 s for the first
                    ' data byte before the per-byte timeout takes over.
                    FinalTComm = False
                    Inici.fPrincipal.TComm.Interval = 1000
                    Inici.fPrincipal.TComm.Start()

                    Do While Entrada = Sortida And Not FinalTComm And Not stopSearching
                        'Espera 1 segon com a màxim (1000 ms) la recepció del carácter
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    Inici.fPrincipal.TComm.Stop()
                    If stopSearching Then
                        RecuperaDades = COMM_STOPSEARCHING
                    Else
                        'Carrega les longituds dels paràmetres de l'aparell
                        j_long = General.extreuLongRAM(modelTmp, versioTmp, True)

                        'Reseteja el temporitzador que controla el temps que esperem entre caracters
                        FinalTComm = False
                        ' j_long, the frame length that extreuLongRAM gives for this model and
                        ' version, includes the two check bytes. From here on TComm is restarted
                        ' after each byte, so TPOST_REF is the longest gap allowed.
                        Inici.fPrincipal.TComm.Interval = TPOST_REF
                        Inici.fPrincipal.TComm.Start()

                        ' Si tot ha anat bé, passem a recuperar dades
                        ' Recupera Parametres De Configuracio
                        j = 1
                        Contador = 0
                        Checksum = 0
                        Dim losValors As Byte

                        ' Valors is 1-based and grows by one element per byte. All bytes except
                        ' the last two are summed, the second-to-last becomes ChecksumA and the
                        ' last ChecksumB; with j_long 5, bytes 0–2 are summed, byte 3 is ChecksumA
                        ' and byte 4 is ChecksumB.
                        Do While Contador < j_long And Not FinalTComm And Not stopSearching
                            System.Windows.Forms.Application.DoEvents()
                            If Entrada <> Sortida Then
                                ReDim Preserve Valors(j)
                                losValors = Cua(Sortida)
                                Valors(j) = losValors
                                If Contador < j_long - 2 Then Checksum += Cua(Sortida)
                                If Contador = j_long - 2 Then ChecksumA = Cua(Sortida)
                                If Contador = j_long - 1 Then ChecksumB = Cua(Sortida)
                                Contador = CByte(Contador + 1)
                                Sortida += 1
                                j += 1
                                Inici.fPrincipal.TComm.Stop()
                                FinalTComm = False
                                Inici.fPrincipal.TComm.Interval = TPOST_REF
                                Inici.fPrincipal.TComm.Start()
                            End If
                        Loop
                        Inici.fPrincipal.TComm.Stop()
                        If stopSearching Then
                            RecuperaDades = COMM_STOPSEARCHING
                        ElseIf Contador < j_long Then
                            ' Missatge "No rebo tota la informació del controlador"
                            intents += 1
                            RecuperaDades = COMM_DATALENGTH
                        Else
                            ' A valid frame has ChecksumA equal to the low byte of the sum and
                            ' ChecksumB equal to its bitwise complement. Example: data summing to
                            ' 300 gives 44, so the check bytes must be 44 and 211.
                            Checksum = Checksum And &HFF
                            If ChecksumA <> Checksum Or ChecksumB <> (Not Checksum And &HFF) Then
                                ' Missatge "Error en el Checksum"
                                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(6)
                                RecuperaDades = COMM_CHECKSUM
                                intents += 1
                            Else
                                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(8)
                                If Not searching Then
                                    ' Passes the received model and Model(NodeActiu) to
                                    ' controlTipusFile. Results 1, 2 and 3 map to
                                    ' COMM_ERROR_MODELS, COMM_ERROR_TIPUS and COMM_ERROR_GAMES and
                                    ' set intents to 4 instead of incrementing it, while 0 leaves
                                    ' the result at COMM_SUCCESS.
                                    resultatControlTipus = General.controlTipusFile(modelTmp, Model(NodeActiu), True)
                                    If resultatControlTipus = 0 Then
                                        ' Paràmetres correctes
                                    Else
                                        intents = 4
                                        Select Case resultatControlTipus
                                            Case 1
                                                RecuperaDades = COMM_ERROR_MODELS
                                            Case 2
                                                RecuperaDades = COMM_ERROR_TIPUS
                                            Case 3
                                                RecuperaDades = COMM_ERROR_GAMES
                                        End Select

                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        End If

' Every exit comes here; the port is closed only when this call opened it.
TancaPort:
        'Tanca Port Comunicacions
        If Not searching Then Inici.fPrincipal.CanalCom.PortOpen = False

    End Function

    ''' <summary>
    ''' Reads the active node's log into ValorsLog(1..n), always opening and closing the port
    ''' itself. When a repeat is requested (peticioRepetirTrama and repetirTrama), the opening is
    ''' shortened according to the node's parity mode; otherwise the full handshake with CCMC and
    ''' the 26-byte header is used.
    ''' </summary>
    Public Function LogDades() As Integer
        Dim CanviTipus As Integer
        Dim j As Integer

        Dim BytesInici(5) As Byte      'Bytes enviats per obrir la comunicació amb el controlador especificant la referència de la màquina

        Dim j_long_log As Integer

        Contador = 0
        Entrada = 0
        Sortida = 0

        ' CanviTipus both picks the opening and gives the number of echoes expected: 0 sends CINC
        ' alone with no handshake, 1 sends the address and then CINC after one echo, and 4 sends
        ' address, CINI, CDOS, CTRE and CCMC.
        If peticioRepetirTrama Then

            If repetirTrama Then

                ' Envia codi per pasar el aparell a mode remot
                If ctrlParitat(NodeActiu) = _
                  typeCtrlParitat.segonsDadaAddr Then

                    BytesInici(0) = CINC
                    CanviTipus = 0

                End If

                ' A segonsDadaAddr node already got CINC above and matches neither branch here;
                ' any mode other than fixeOdd or segonsDadaAddr falls back to the full sequence.
                If ctrlParitat(NodeActiu) = typeCtrlParitat.fixeOdd Then
                    BytesInici(0) = CByte(NodeActiu + 1)
                    BytesInici(1) = CINC
                    CanviTipus = 1
                ElseIf ctrlParitat(NodeActiu) <> typeCtrlParitat.segonsDadaAddr Then
                    BytesInici(0) = CByte(NodeActiu + 1)
                    BytesInici(1) = CINI
                    BytesInici(2) = CDOS
                    BytesInici(3) = CTRE
                    BytesInici(4) = CCMC
                    CanviTipus = 4
                End If
            Else
                ' control d'error de recepció
                BytesInici(0) = CByte(NodeActiu + 1)
                BytesInici(1) = CINI
                BytesInici(2) = CDOS
                BytesInici(3) = CTRE
                BytesInici(4) = CCMC
                CanviTipus = 4
            End If

        Else
            ' Control d'error de recepció i control d'inici  o fi de trama
            BytesInici(0) = CByte(NodeActiu + 1)
            BytesInici(1) = CINI
            BytesInici(2) = CDOS
            BytesInici(3) = CTRE
            BytesInici(4) = CCMC
            CanviTipus = 4

        End If

        'Obrir Port Comunicacions
        Inici.fPrincipal.CanalCom.CommPort = CShort(PortNumber)
        Inici.fPrincipal.CanalCom.Settings = BitRate & ",o,8,1"
        Inici.fPrincipal.CanalCom.InputLen = InputLength
        Inici.fPrincipal.CanalCom.RThreshold = RThreshold
        Inici.fPrincipal.CanalCom.InputMode = 0
        Inici.fPrincipal.CanalCom.ParityReplace = ""
        Inici.fPrincipal.CanalCom.PortOpen = True 'Obre el port de comunicacions en mode ASCII

        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(7)

        ' CINC on its own goes out as a data byte (PAR equals DADA), while the address that opens
        ' the other forms goes out as an address byte (IMPAR equals ADREÇA).
        Select Case CanviTipus
            Case 0
                EnviaCar(BytesInici(0), PAR)
            Case 1
                EnviaCar(BytesInici(0), IMPAR)
            Case 4
                'caracter d'inici de recepció
                EnviaCar(BytesInici(0), IMPAR)
        End Select

        ' Only the forms that sent an address wait for echoes and then up to 1 s for a reply byte;
        ' the CINC-only form goes straight to reading the log.
        If CanviTipus <> 0 Then
            'Reseteja el temporitzador que controla el temps que esperem un carácter
            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = THANDSHAKE
            Inici.fPrincipal.TComm.Start()

            'Envia codi per pasar el aparell a mode remot

            Do While Contador < CanviTipus And Not FinalTComm And Not stopSearching
                System.Windows.Forms.Application.DoEvents()
                If Entrada <> Sortida Then
                    If Cua(Sortida) = ECO Then
                        Sortida += 1
                        Contador = CByte(Contador + 1)
                        ' Every byte after the address goes out as a data byte.
                        EnviaCar(BytesInici(Contador), PAR)
                        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(0)
                    Else
                        ' Missatge "No rebo eco"
                        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(5)
                        intents += 1
                        LogDades = COMM_HS
                        GoTo TancaPort
                    End If
                End If
            Loop

            Inici.fPrincipal.TComm.Stop()
            If stopSearching Then
                LogDades = COMM_STOPSEARCHING
                GoTo TancaPort
            End If
            If Contador < CanviTipus Then
                ' Missatge recepció cancel·lada
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(17)
                intents += CByte(1)
                LogDades = COMM_TOHS
                GoTo TancaPort
            End If

            'Reseteja el temporitzador que controla el temps que esperem un cracter
            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = 1000
            Inici.fPrincipal.TComm.Start()

            Do While Entrada = Sortida And Not FinalTComm And Not stopSearching
                'Espera 1 segon com a maxim (1000 ms) la recepcio del caracter
                System.Windows.Forms.Application.DoEvents()
            Loop
            Inici.fPrincipal.TComm.Stop()

            If stopSearching Then
                LogDades = COMM_STOPSEARCHING
                GoTo TancaPort
            End If
        End If

        ' Only the full form checks for OK and reads a header, taking the log length from the
        ' received model and version. The short forms use Model(NodeActiu) and Versio(NodeActiu)
        ' instead, and in the one-echo form the reply byte awaited above is not consumed, so it is
        ' read as the first log byte.
        If CanviTipus = 4 Then
            'Mira si és un OK
            If Cua(Sortida) = OK Then
                'Missatge connexió rebuda
                Sortida += 1
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(3)
            Else
                ' Missatge connexió rebutjada
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(4)
                intents += CByte(1)
                LogDades = COMM_CODI
                GoTo TancaPort
            End If

            'Rep dades
            'Reseteja el temporitzador
            Dim CompletaRef As String
            CompletaRef = ""
            Contador = 0
            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = 10000
            Inici.fPrincipal.TComm.Start()
            Do While Contador < NBYTES_REF And Not FinalTComm And Not stopSearching
                System.Windows.Forms.Application.DoEvents()
                If Entrada <> Sortida Then
                    CompletaRef = CompletaRef & Chr(Cua(Sortida))
                    Sortida += 1
                    Contador = CByte(Contador + 1)
                End If
            Loop
            Inici.fPrincipal.TComm.Stop()
            If stopSearching Then
                LogDades = COMM_STOPSEARCHING
                GoTo TancaPort
            End If

            If Contador < NBYTES_REF Then
                ' Missatge "No rebo tota la capsalera":
                EnviaCar(CERR, False)
                LogDades = COMM_REF_LENGTH
                intents += 1
                GoTo TancaPort
            End If

            ' Same header split as RecuperaDades: model from characters 0–11, version from
            ' characters 13–25.
            modelTmp = CompletaRef.Substring(0, COMM_ERROR_GAMES)
            modelTmp = modelTmp.Trim

            versioTmp = CompletaRef.Substring(COMM_ERROR_TIPUS, COMM_ERROR_TIPUS)
            versioTmp = versioTmp.Trim

            Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(69)
            ' Missatge "Rebuda connexió"
            EnviaCar(OK, False)

            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = 1000
            Inici.fPrincipal.TComm.Start()

            Do While Entrada = Sortida And Not FinalTComm And Not stopSearching
                'Espera 1 segon com a maxim (1000 ms) la recepcion del caracter
                System.Windows.Forms.Application.DoEvents()
            Loop
            Inici.fPrincipal.TComm.Stop()
            If stopSearching Then
                LogDades = COMM_STOPSEARCHING
                GoTo TancaPort
            End If

            j_long_log = General.extreuLongLog(modelTmp, versioTmp)
        Else
            j_long_log = General.extreuLongLog(Model(NodeActiu), Versio(NodeActiu))
        End If

        'Reseteja el temporitzador que controla el temps que esperem entre caracters
        FinalTComm = False
        Inici.fPrincipal.TComm.Interval = TPOST_REF
        Inici.fPrincipal.TComm.Start()

        'Recupera les dades del registre
        j = 1
        Contador = 0
        Checksum = 0

        ' The log frame has a single check byte: all bytes except the last are summed and the last
        ' one becomes ChecksumA. TComm is restarted after each byte, so TPOST_REF is the
        ' inter-byte timeout.
        Do While Contador < j_long_log And Not FinalTComm And Not stopSearching
            System.Windows.Forms.Application.DoEvents()
            If Entrada <> Sortida Then
                ReDim Preserve ValorsLog(j)
                ValorsLog(j) = Cua(Sortida)
                If Contador < j_long_log - 1 Then Checksum += Cua(Sortida)
                If Contador = j_long_log - 1 Then ChecksumA = Cua(Sortida)
                Contador = CByte(Contador + 1)
                Sortida += 1
                j += 1
                Inici.fPrincipal.TComm.Stop()
                FinalTComm = False
                Inici.fPrincipal.TComm.Interval = TPOST_REF
                Inici.fPrincipal.TComm.Start()
            End If
        Loop
        Inici.fPrincipal.TComm.Stop()
        If stopSearching Then
            LogDades = COMM_STOPSEARCHING
        ElseIf Contador < j_long_log Then
            'Missatge error llegint fitxer
            intents += 1
            LogDades = COMM_DATALENGTH
        Else
            'Comprova el checksum
            Checksum = Checksum And &HFF
            ' The frame is valid when its last byte equals the low byte of the sum; this frame has
            ' no complement byte.
            If ChecksumA <> Checksum Then
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(6)
                LogDades = COMM_CHECKSUM
                intents += 1
            Else
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(8)
            End If
        End If

TancaPort:
        ' Always closed, since LogDades always opens the port.
        Inici.fPrincipal.CanalCom.PortOpen = False
    End Function

    ''' <summary>
    ''' Writes Valors(1..lngRAM-2) to the active node after a CCMB handshake, framed with the same
    ''' two check bytes RecuperaDades verifies; timer is how long, in ms, to wait for the final
    ''' reply. It does not poll stopSearching, and since it is declared without a return type it
    ''' returns the code as an Object.
    ''' </summary>
    Public Function EnviaDades(ByVal timer As Integer, ByVal lngRAM As Integer)
        Dim ComunicacioCorrecte As Integer
        Dim j As Integer
        Dim BytesInici(5) As Byte    'Bytes enviats per obrir la comunicació amb el controlador especificant la referència de la màquina

        Contador = 0
        Entrada = 0
        Sortida = 0

        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(0)  ' "Enviant dades al controlador"
        'Envia codi per pasar el aparell a mode remot
        BytesInici(0) = CByte(NodeActiu + 1)
        BytesInici(1) = CINI
        BytesInici(2) = CDOS
        BytesInici(3) = CTRE
        BytesInici(4) = CCMB

        Inici.fPrincipal.CanalCom.CommPort = CShort(PortNumber)
        Inici.fPrincipal.CanalCom.Settings = BitRate & ",o,8,1"
        Inici.fPrincipal.CanalCom.InputLen = InputLength
        Inici.fPrincipal.CanalCom.RThreshold = 1
        Inici.fPrincipal.CanalCom.InputMode = 0
        Inici.fPrincipal.CanalCom.ParityReplace = ""
        Inici.fPrincipal.CanalCom.PortOpen = True 'Obre el port de comunicacions en mode ASCII

        EnviaDades = 0
        EnviaCar(BytesInici(0), ADREÇA)
        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(7)

        ' Primer es demana ECO
        FinalTComm = False
        Inici.fPrincipal.TComm.Interval = THANDSHAKE
        Inici.fPrincipal.TComm.Start()

        ' Same echo handshake as RecuperaDades; the status text also shows how many echoes have
        ' arrived.
        Do While Contador < 4 And Not FinalTComm
            System.Windows.Forms.Application.DoEvents()
            If Entrada <> Sortida Then
                If Cua(Sortida) = ECO Then
                    Sortida += 1
                    Contador = CByte(Contador + 1)
                    EnviaCar(BytesInici(Contador), DADA)
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(0) & Contador
                Else
                    ' Missatge "No rebo eco"
                    Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(5) & Contador
                    intents += CByte(1)
                    EnviaDades = COMM_HS
                    GoTo TancaPort
                End If
            End If
        Loop
        Inici.fPrincipal.TComm.Stop()

        'Rep dades
        If Contador < 4 Then
            ' Missatge recepció cancel·lada:
            Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(17)
            intents += CByte(1)
            EnviaDades = COMM_TOHS
        Else
            ' Only TCONF, 400 ms, is allowed for the OK here.
            FinalTComm = False
            Inici.fPrincipal.TComm.Interval = TCONF
            Inici.fPrincipal.TComm.Start()
            Do While Entrada = Sortida And Not FinalTComm
                'Espera com a màxim la recepció del caràcter
                System.Windows.Forms.Application.DoEvents()
            Loop

            Inici.fPrincipal.TComm.Stop()

            If Cua(Sortida) = OK Then
                Sortida += 1
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(3)
            Else
                ' Missatge connexió rebutjada:
                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(4)
                intents += CByte(1)
                EnviaDades = COMM_CODI
                GoTo TancaPort
            End If

            ' Rep dades
            Dim CompletaRef As String
            CompletaRef = ""
            Dim CanviTipus As Integer
            CanviTipus = 0
            Contador = 0
            FinalTComm = False
            ' TREF bounds the whole header read to 800 ms.
            Inici.fPrincipal.TComm.Interval = TREF
            Inici.fPrincipal.TComm.Start()
            Do While Contador < NBYTES_REF And Not FinalTComm
                System.Windows.Forms.Application.DoEvents()
                If Entrada <> Sortida Then
                    CompletaRef = CompletaRef & Chr(Cua(Sortida))
                    Sortida += 1
                    Contador = CByte(Contador + 1)
                End If
            Loop
            Inici.fPrincipal.TComm.Stop()

            ' A short header leaves ComunicacioCorrecte at 0, skips the model check and is
            ' reported below as COMM_REF_LENGTH after CERR is sent. A full header has its first 12
            ' characters, trimmed, passed with Model(NodeActiu) to controlTipusFile, whose results
            ' 1–3 become the model, type and game errors with intents set to 4.
            If Contador < NBYTES_REF Then
                ComunicacioCorrecte = 0
            Else
                ComunicacioCorrecte = General.controlTipusFile(Model(NodeActiu), _
                                                        CompletaRef.Substring(0, _
                                                                              COMM_ERROR_GAMES).Trim(), _
                                                        True)
            End If
            If ComunicacioCorrecte <> 0 Then

                intents = 4
                Select Case ComunicacioCorrecte
                    Case 1
                        EnviaDades = COMM_ERROR_MODELS
                    Case 2
                        EnviaDades = COMM_ERROR_TIPUS
                    Case 3
                        EnviaDades = COMM_ERROR_GAMES
                End Select
                GoTo TancaPort

            End If

            If Contador < NBYTES_REF Then
                EnviaCar(CERR, False)
                intents += CByte(1)
                EnviaDades = COMM_REF_LENGTH
            Else
                'enviant el codi al control de dades (posa)
                EnviaCar(OK, False)
                Retard(COMM_ERROR_MODELS)
                Checksum = 0
                For j = 1 To lngRAM - 2
                    EnviaCar(CByte(Valors(j)), False)
                    Checksum += Valors(j)
                    Retard(COMM_ERROR_MODELS)
                Next
                Checksum = Checksum And &HFF
                EnviaCar(CByte(Checksum), False)
                Retard(COMM_ERROR_MODELS)
                EnviaCar(CByte(Not (Checksum) And &HFF), False)
                FinalTComm = False

                ' Si tot rep be el aparell, retorna un OK o bé un KO 
                '   del control per indicar que no ha estat acceptada 
                '   l'adreça.
                Inici.fPrincipal.TComm.Interval = timer
                Inici.fPrincipal.TComm.Start()
                ' Waits up to timer ms for the reply. If no byte has arrived, the loop jumps to
                ' Espera and keeps polling; OK leaves the result at 0, and any other byte returns
                ' COMM_NOTCONF. If TComm ends the wait first, the result is COMM_TOCONF and
                ' message 11 is shown.
                Do While Not FinalTComm
                    System.Windows.Forms.Application.DoEvents()
                    If Entrada = Sortida Then GoTo Espera
                    If Cua(Sortida) = OK Then
                        Sortida += 1
                        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(9)
                        GoTo TancaPort
                    Else
                        Sortida += 1
                        Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(4)
                        intents += CByte(1)
                        EnviaDades = COMM_NOTCONF
                        GoTo TancaPort
                    End If
Espera:
                Loop

                Inici.fPrincipal.StatusBar.Panels(0).Text = Idiomes.msg(COMM_ERROR_VERSIONS)
                intents += CByte(1)
                EnviaDades = COMM_TOCONF
            End If
        End If

TancaPort:
        ' Stopping TComm here covers exits that jump out of a timed loop before that loop's own
        ' Stop runs.
        Inici.fPrincipal.TComm.Stop()
        Inici.fPrincipal.CanalCom.PortOpen = False

    End Function

#End Region

End Module
