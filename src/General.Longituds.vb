' Derives per-model facts for the active node: a range code, a language name, and the lengths of
' the LOG and RAM arrays exchanged with a device. It also holds small helpers for status bar text,
' hex byte pairs and converting displayed values to processor integers. Model strings are read by
' fixed positions: characters 0-2 give the family, 3 the language, 4 the channel count, 6 a "4"
' flag, and 9 onward the range. Most functions read shared per-node arrays indexed by NodeActiu,
' so those must be filled for the active node first. extreuLongRAM calls selectGama, so computing
' a RAM length also rewrites Gama(NodeActiu) and some position tables.
Partial Module General

    ''' <summary>
    ''' Selecciona el model gama segons l'string del Model (string Gama)
    ''' </summary>
    Function selectGama(ByVal mdl As String)
        ' Stores the range text (everything from index 9) in Gama(NodeActiu), then returns a code:
        ' V10 gives 5, A25 gives 2, SAA with 5A gives 4, SAA with 1A gives 3, and every other case
        ' gives 1. On some paths it also overwrites family position tables. For example, "SAA"
        ' plus 5A at index 9 fills SAA rows 0 and 3 and returns 4.
        Dim i As Integer
        ' Substring(9) throws for strings shorter than 9 characters, and yields an empty range for
        ' exactly 9, which ends in the final Else and returns 1. The comparisons below use Trim
        ' and ToUpper, but the value stored here keeps its original spacing and case.
        Gama(NodeActiu) = mdl.Substring(9)

        If Trim(Gama(NodeActiu)).ToUpper = "V10" Then

            ' Only SAD gets its tables rewritten for V10; other families on this range just return
            ' 5.
            If mdl.Substring(0, 3) = "SAD" Then
                ' Rows 0 to 3, column 0 of each SAD table get the same fixed pair of numbers.
                For i = 0 To 3
                    SAD_AddUnitIntmAMP1(i, 0) = 239
                    SAD_AddUnitIntmAMP2(i, 0) = 20

                    SAD_AddUnitIntAMP1(i, 0) = 203
                    SAD_AddUnitIntAMP2(i, 0) = 20

                    SAD_AddUnitIntKAMP1(i, 0) = 173
                    SAD_AddUnitIntKAMP2(i, 0) = 22

                    SAD_AddTxtIntensitat1(i, 0) = 169
                    SAD_AddTxtIntensitat2(i, 0) = 19
                Next
            End If

            Return (5)

        ElseIf Trim(Gama(NodeActiu)).ToUpper = "2MA" Then

            Return (1)

        ElseIf Trim(Gama(NodeActiu)).ToUpper = "A02" Then

            ' SAA to SAD leave their tables untouched. SAJ rewrites both columns of all four rows,
            ' and the A02 range returns 1 either way.
            Select Case mdl.Substring(0, 3)

                Case "SAA", "SAB", "SAC", "SAD"
                    'Do nothing

                Case "SAJ"
                    For i = 0 To 3

                        SAJ_AddUnitIntAMP1(i, 0) = 10
                        SAJ_AddUnitIntAMP2(i, 0) = 21

                        SAJ_AddUnitIntmAMP1(i, 0) = 225
                        SAJ_AddUnitIntmAMP2(i, 0) = 22

                        SAJ_AddTxtIntensitat1(i, 0) = 142
                        SAJ_AddTxtIntensitat2(i, 0) = 18

                        ' Row 3 takes its own column-1 values, while rows 0 to 2 share another
                        ' set.
                        If i = 3 Then
                            SAJ_AddUnitIntAMP1(i, 1) = 204
                            SAJ_AddUnitIntAMP2(i, 1) = 21

                            SAJ_AddUnitIntmAMP1(i, 1) = 167
                            SAJ_AddUnitIntmAMP2(i, 1) = 23

                            SAJ_AddTxtIntensitat1(i, 1) = 80
                            SAJ_AddTxtIntensitat2(i, 1) = 19
                        Else
                            SAJ_AddUnitIntAMP1(i, 1) = 109
                            SAJ_AddUnitIntAMP2(i, 1) = 21

                            SAJ_AddUnitIntmAMP1(i, 1) = 72
                            SAJ_AddUnitIntmAMP2(i, 1) = 23

                            SAJ_AddTxtIntensitat1(i, 1) = 241
                            SAJ_AddTxtIntensitat2(i, 1) = 18
                        End If
                    Next
            End Select

            Return (1)

        ElseIf Trim(Gama(NodeActiu)).ToUpper = "A20" Then

            Return (1)

        ElseIf Trim(Gama(NodeActiu)).ToUpper = "A25" Then

            Return (2)

        Else

            ' 1A and 5A share the table setup. Only SAA returns from inside this block; any other
            ' family falls through to the 10A test below.
            If Trim(Gama(NodeActiu)).ToUpper = "1A" Or Trim(Gama(NodeActiu)).ToUpper = "5A" Then
                Dim modelComplet As String
                modelComplet = mdl.Substring(0, 3)

                ' Only rows 0 and 3 are written for SAA; row 0 gets both columns and row 3 gets
                ' column 0.
                If modelComplet = "SAA" Then
                    SAA_AddUnitIntAMP1(0, 0) = 253
                    SAA_AddUnitIntAMP2(0, 0) = 22

                    SAA_AddUnitIntKAMP1(0, 0) = 166
                    SAA_AddUnitIntKAMP2(0, 0) = 24

                    SAA_AddTxtIntensitat1(0, 0) = 219
                    SAA_AddTxtIntensitat2(0, 0) = 21

                    SAA_AddUnitIntAMP1(0, 1) = 14
                    SAA_AddUnitIntAMP2(0, 1) = 23

                    SAA_AddUnitIntKAMP1(0, 1) = 179
                    SAA_AddUnitIntKAMP2(0, 1) = 24

                    SAA_AddTxtIntensitat1(0, 1) = 236
                    SAA_AddTxtIntensitat2(0, 1) = 21

                    SAA_AddUnitIntAMP1(3, 0) = 64
                    SAA_AddUnitIntAMP2(3, 0) = 24

                    SAA_AddUnitIntKAMP1(3, 0) = 180
                    SAA_AddUnitIntKAMP2(3, 0) = 25

                    SAA_AddTxtIntensitat1(3, 0) = 30
                    SAA_AddTxtIntensitat2(3, 0) = 23

                    If Trim(Gama(NodeActiu)).ToUpper = "5A" Then
                        Return (4)
                    Else
                        Return (3)
                    End If

                ElseIf modelComplet = "SAB" Then
                    'Do nothing
                ElseIf modelComplet = "SAC" Then
                    'Do nothing

                ElseIf modelComplet = "SAD" Then
                    ' No loop runs on this path, so i still holds its default 0 and these writes
                    ' land on row 0, column 0.
                    SAD_AddUnitIntAMP1(i, 0) = 253
                    SAD_AddUnitIntAMP2(i, 0) = 22

                    SAD_AddUnitIntKAMP1(i, 0) = 166
                    SAD_AddUnitIntKAMP2(i, 0) = 24

                    SAD_AddTxtIntensitat1(i, 0) = 219
                    SAD_AddTxtIntensitat2(i, 0) = 21

                End If
            End If

            ' Both branches return 1, so any range not matched above, including 10A, yields 1.
            If Trim(Gama(NodeActiu)).ToUpper = "10A" Then

                Return (1)

            Else

                Return (1)

            End If

        End If

    End Function

    ''' <summary>
    ''' Selecciona l'idioma segons el quart digit de Model
    ''' </summary>
    ''' <remarks>
    ''' 9: Catala (RM)
    ''' 8: Norge (RK)
    ''' Q: Alemany (RJ)
    ''' U: Anglès
    ''' </remarks>
    Function selectQuartIdioma()
        ' Uses the fourth character of the active node's model. "9" gives CATALA, "8" gives NORGE,
        ' and "Q" or "U" gives "no definit". Any other character reaches the end without a Return,
        ' so the function gives Nothing.
        Dim quartCar As String

        quartCar = Model(NodeActiu).Substring(3, 1)
        If quartCar = "9" Then
            Return ("CATALA")
        ElseIf quartCar = "8" Then
            Return ("NORGE")
        ElseIf quartCar = "Q" OrElse quartCar = "U" Then
            Return ("no definit")
        End If

    End Function

    ''' <summary>
    ''' Extreu la longitud de la Matriu de LOG[] depenent del dispositiu.
    ''' </summary>
    ''' <returns>Retorna la longitud de ma tmpLOG[]</returns>
    Function extreuLongLog(ByVal modelTmp As String, ByVal versioTmp As String) As Integer
        ' Picks a base LOG length from the family prefix. An unknown prefix leaves the Integer at
        ' 0, and 0 is returned.
        Dim longLOG As Integer

        If modelTmp.Substring(0, 3) = "SNI" Then
            'Longitud SNI
            longLOG = 3
            ' This compares the first three version characters as text, so it orders correctly
            ' only for versions of equal width. The limit comes from the active node's tDevice and
            ' nGama, not from modelTmp. Firmware at or above the limit adds 4 entries, giving SNI
            ' 7.
            If versioTmp.Substring(0, 3) >= vLimitFW_SNI(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                longLOG = longLOG + 4
            End If
        ElseIf modelTmp.Substring(0, 3) = "SVA" Then
            'Longitud SVA
            longLOG = 8
        ElseIf modelTmp.Substring(0, 3) = "SVC" Then
            'Longitud SVC
            longLOG = 6
        ElseIf modelTmp.Substring(0, 3) = "SVO" Then
            'Longitud SVO
            longLOG = 13
            ' Only this exact full model string adds 21, for a total of 34.
            If modelTmp = "SVO93A301400" Then
                longLOG = longLOG + 21
            End If
        ElseIf modelTmp.Substring(0, 3) = "SVP" Then
            'Longitud SVP
            longLOG = 21
            If modelTmp = "SVP93A301400" Then
                longLOG = longLOG + 21
            End If
        ElseIf modelTmp.Substring(0, 3) = "SVI" Then
            'Longitud SVI
            longLOG = 6
        ElseIf modelTmp.Substring(0, 3) = "SVH" Then
            'Longitud SVH
            longLOG = 8
        ElseIf modelTmp.Substring(0, 3) = "SAA" Then
            'Longitud SAA
            longLOG = 8
        ElseIf modelTmp.Substring(0, 3) = "SAB" Then
            'Longitud SAB
            longLOG = 6
        ElseIf modelTmp.Substring(0, 3) = "SAC" Then
            'Longitud SAC
            longLOG = 10
        ElseIf modelTmp.Substring(0, 3) = "SAD" Then
            'Longitud SAD
            longLOG = 8
        ElseIf modelTmp.Substring(0, 3) = "SAJ" Then
            'Longitud SAJ
            longLOG = 6
        ElseIf modelTmp.Substring(0, 3) = "SHA" Then
            'Longitud SHA
            longLOG = 4
        ElseIf modelTmp.Substring(0, 3) = "SHG" Then
            'Longitud SHG
            longLOG = 4
        End If
        Return longLOG
    End Function

    ''' <summary>
    ''' Extreus la longitud de la matriu tmpRAM[]
    ''' </summary>
    ''' <param name="modelTmp">Parametre amb el model</param>
    ''' <param name="versioTmp">Parametre amb la versió del device</param>
    ''' <param name="fromComm">Cridat de RS485 o RS232</param>
    ''' <returns>Retorna la longitud de tmpRAM[]</returns>
    Function extreuLongRAM(ByVal modelTmp As String, ByVal versioTmp As String, Optional ByVal fromComm As Boolean = False) As Integer
        ' Starts from a base size for a three-channel device in each family, adds
        ' firmware-dependent fields, removes a fixed block per missing channel, then adds the "4"
        ' flag extra and the range extra.
        Dim longRAM As Integer
        Dim numCanals As Integer
        ' The fifth character converts implicitly to Integer; a non-digit there makes the
        ' conversion throw.
        numCanals = modelTmp.Substring(4, 1)

        If modelTmp.Substring(0, 3) = "SNI" Then
            longRAM = 47

            ' With fromComm, the device type and range come from modelTmp through getTDevice and
            ' getNGama. Otherwise they come from the active node's arrays, which may describe a
            ' different device.
            If fromComm = True Then
                ' Firmware below the limit carries 3 more fields, the opposite direction from the
                ' LOG check.
                If versioTmp.Substring(0, 3) < vLimitTROM_SNI(getTDevice(modelTmp), getNGama(modelTmp), 2) Then
                    longRAM = longRAM + 3
                End If
            Else
                If versioTmp.Substring(0, 3) < vLimitTROM_SNI(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                    longRAM = longRAM + 3
                End If
            End If

            ' Each channel below 3 removes 8 entries. For example, SNI with 1 channel and firmware
            ' at or above the limit gives 47 - 8*2 = 31. A count above 3 makes the term negative
            ' and adds entries.
            longRAM = longRAM - (8 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVA" Then
            'Longitud SVA
            longRAM = 91
            longRAM = longRAM - (26 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVC" Then
            'Longitud SVC
            longRAM = 61
            longRAM = longRAM - (18 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVO" Then
            'Longitud SVO
            longRAM = 89
            longRAM = longRAM - (26 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVP" Then
            'Longitud SVP
            longRAM = 123
            longRAM = longRAM - (39 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVI" Then
            'Longitud SVI
            longRAM = 61
            longRAM = longRAM - (18 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SVH" Then
            'Longitud SVH
            longRAM = 89
            longRAM = longRAM - (26 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SAA" Then
            'Longitud SAA
            longRAM = 88

            ' For ranges 1A, 5A and A25 the 3 extra fields depend on firmware. For any other range
            ' they are always added. For example, SAA with 2 channels and another range gives 88 +
            ' 3 - 26 = 65.
            If modelTmp.Substring(9).ToUpper = "1A" Or modelTmp.Substring(9).ToUpper = "5A" Or modelTmp.Substring(9).ToUpper = "A25" Then
                'Hi ha 3 camps que s'afagen o no depenent de la versió del firmware
                If fromComm = True Then
                    If versioTmp.Substring(0, 3) < vLimitTROM_SAA(getTDevice(modelTmp), getNGama(modelTmp), 2) Then
                        longRAM = longRAM + 3
                    End If
                Else
                    If versioTmp.Substring(0, 3) < vLimitTROM_SAA(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                        longRAM = longRAM + 3
                    End If
                End If

            Else
                longRAM = longRAM + 3
            End If

            longRAM = longRAM - (26 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SAB" Then
            'Longitud SAB
            longRAM = 63
            longRAM = longRAM - (18 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SAC" Then
            'Longitud SAC
            longRAM = 98
            longRAM = longRAM - (26 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SAD" Then
            'Longitud SAD
            longRAM = 70
            If fromComm = True Then
                ' SAD reads column 5 of its limit table, where SNI, SAA and SAJ read column 2.
                If versioTmp.Substring(0, 3) < vLimitTROM_SAD(getTDevice(modelTmp), getNGama(modelTmp), 5) Then
                    longRAM = longRAM + 3
                End If
            Else
                If versioTmp.Substring(0, 3) < vLimitTROM_SAD(tDevice(NodeActiu), nGama(NodeActiu), 5) Then
                    longRAM = longRAM + 3
                End If
            End If

            longRAM = longRAM - (18 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SAJ" Then
            'Longitud SAJ
            longRAM = 58

            If fromComm = True Then
                If versioTmp.Substring(0, 3) < vLimitTROM_SAJ(getTDevice(modelTmp), getNGama(modelTmp), 2) Then
                    longRAM = longRAM + 3
                End If
            Else
                If versioTmp.Substring(0, 3) < vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then
                    longRAM = longRAM + 3
                End If
            End If

            ' Two blocks of 7 per missing channel. For example, SAJ with 1 channel and newer
            ' firmware gives 58 - 28 = 30.
            longRAM = longRAM - (7 * 2 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SHA" Then
            'Longitud SHA
            longRAM = 55
            longRAM = longRAM - (16 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "SHG" Then
            'Longitud SHG
            longRAM = 51
            longRAM = longRAM - (14 * (3 - numCanals))

        ElseIf modelTmp.Substring(0, 3) = "CAL" Then
            'Longitud Calibrador de Càrrega
            If modelTmp.Substring(3, 3) = "SVA" Then
                longRAM = 8
            ElseIf modelTmp.Substring(3, 3) = "SVC" Then
                longRAM = 8
            End If

        End If

        ' The shared flag is reset on every call, so it always reflects the last model measured.
        esDevice420 = False

        ' A "4" in the seventh character adds a per-family block. CAL and unknown families get
        ' none.
        If modelTmp.Substring(6, 1) = "4" Then
            esDevice420 = True
            If modelTmp.Substring(0, 3) = "SNI" Then
                longRAM = longRAM + 4
            ElseIf modelTmp.Substring(0, 3) = "SVA" Then
                longRAM = longRAM + 13
            ElseIf modelTmp.Substring(0, 3) = "SVC" Then
                longRAM = longRAM + 9
            ElseIf modelTmp.Substring(0, 3) = "SVO" Then
                longRAM = longRAM + 13
            ElseIf modelTmp.Substring(0, 3) = "SVP" Then
                longRAM = longRAM + 21
            ElseIf modelTmp.Substring(0, 3) = "SVI" Then
                longRAM = longRAM + 9
            ElseIf modelTmp.Substring(0, 3) = "SVH" Then
                longRAM = longRAM + 13
            ElseIf modelTmp.Substring(0, 3) = "SAA" Then
                longRAM = longRAM + 13
            ElseIf modelTmp.Substring(0, 3) = "SAB" Then
                longRAM = longRAM + 9
            ElseIf modelTmp.Substring(0, 3) = "SAC" Then
                longRAM = longRAM + 13
            ElseIf modelTmp.Substring(0, 3) = "SAD" Then
                longRAM = longRAM + 9
            ElseIf modelTmp.Substring(0, 3) = "SAJ" Then
                longRAM = longRAM + 5
            ElseIf modelTmp.Substring(0, 3) = "SHA" Then
                longRAM = longRAM + 4
            ElseIf modelTmp.Substring(0, 3) = "SHG" Then
                longRAM = longRAM + 4
            End If
        End If


        ' selectGama runs here even when fromComm is set, so it rewrites Gama(NodeActiu) and
        ' position tables. A code above 1 (V10, A25, SAA with 1A or 5A) adds 10 for SAA or 6 for
        ' SAB. For example, SAA with 3 channels, 5A, newer firmware and no "4" flag gives 88 + 10
        ' = 98.
        If modelTmp.Substring(0, 2) = "SA" Then
            esDeviceGama = selectGama(modelTmp)
            If esDeviceGama > 1 Then
                If modelTmp.Substring(0, 3) = "SAA" Then
                    longRAM = longRAM + 10
                ElseIf modelTmp.Substring(0, 3) = "SAB" Then
                    longRAM = longRAM + 6
                End If
            End If
        End If

        Return longRAM

    End Function

    ''' <summary>
    ''' Activa el text de l'statusbar de la Finestra Principal 
    ''' segons el mode de funcionament del software
    ''' </summary>
    Sub textPanel1StatusBar()

        ' Maps the operating mode to messages 12 to 15 on panel index 2. Any other mode leaves the
        ' panel text as it was.
        If vMFuncionament = "MF_PROGRAMACIO" Then
            fPrincipal.StatusBar.Panels(2).Text = msg(12)

        ElseIf vMFuncionament = "MF_RS232" Then
            fPrincipal.StatusBar.Panels(2).Text = msg(13)

        ElseIf vMFuncionament = "MF_RS485" Then
            fPrincipal.StatusBar.Panels(2).Text = msg(14)

        ElseIf vMFuncionament = "MF_OFFLINE" Then
            fPrincipal.StatusBar.Panels(2).Text = msg(15)

        End If

    End Sub

    ''' <summary>
    ''' Agrupar dos valors de byte en un de Hexadecimal
    ''' </summary>
    Function AgrupaHexValues(ByVal val2 As Byte, ByVal val1 As Byte) As String
        ' val1 is the high byte and val2 the low byte. Only the low byte is padded to two digits.
        ' For example, val1 &H1A and val2 &H5 give "1A05", while val1 3 and val2 &HF0 give "3F0".
        ' Hex of a Byte has one or two characters, so the two cases cover every input.
        Dim strVal As String
        Select Case Len(Hex(val2))
            Case 1
                strVal = Hex(val1) & "0" & Hex(val2)
            Case 2
                strVal = Hex(val1) & Hex(val2)
        End Select
        Return strVal
    End Function

    ''' <summary>
    ''' Segons el nombre de decimals de la Constant d'integració a la CI 
    ''' retorna el factor en segons que s'ha de multiplicar per operar amb el
    ''' rellotge del processador.
    ''' </summary>
    Function factorSegonsNDecCI(ByVal ndecCI As Integer) As Integer

        ' Any value other than 0 or 1, including negatives, falls into Case Else and gets 100.
        Select Case ndecCI
            Case 0              'Sense decimals
                Return 1        'x1
            Case 1              '1 decimal
                Return 10       'x10
            Case Else           '2 o més decimals
                Return 100      'x100
        End Select

    End Function

    ''' <summary>
    ''' Segons el text dels TempsVisu, es retorna un valor enter per el processador
    ''' després de multiplicar-lo per la Constant dels canals.
    ''' </summary>
    Function DesferValorsVisualitzacio(ByVal ucT As uCTRL, ByVal TTMR As String) As String
        ' Selects the detection, repetition or start text box by TTMR and scales it by that box's
        ' decimal count to a whole number. It then maps the result onto a 2^14 scale relative to
        ' cteIng. CDbl parses the text with the current culture's decimal separator.
        Dim valor As String
        Select Case TTMR
            Case "DET"
                Select Case ucT.nDecD
                    Case 1 'hi ha 1 decimal
                        'Multiplicar per 10
                        valor = CStr(CDbl(ucT.TBTDet.Text) * 10)
                    Case 2
                        'Multiplicar per 100
                        valor = CStr(CDbl(ucT.TBTDet.Text) * 100)
                    Case Else
                        valor = ucT.TBTDet.Text
                End Select
            Case "REP"
                Select Case ucT.nDecR
                    Case 1 'hi ha 1 decimal
                        'Multiplicar per 10
                        valor = CStr(CDbl(ucT.TBTRep.Text) * 10)
                    Case 2
                        'Multiplicar per 100
                        valor = CStr(CDbl(ucT.TBTRep.Text) * 100)
                    Case Else
                        valor = ucT.TBTRep.Text
                End Select
            Case "ARR"
                Select Case ucT.nDecA
                    Case 1 'hi ha 1 decimal
                        'Multiplicar per 10
                        valor = CStr(CDbl(ucT.TBTA.Text) * 10)
                    Case 2
                        'Multiplicar per 100
                        valor = CStr(CDbl(ucT.TBTA.Text) * 100)
                    Case Else
                        valor = ucT.TBTA.Text
                End Select
        End Select

        ' Result = 16384 * valor / cteIng, returned as text without rounding. For example, "1.5"
        ' with 1 decimal becomes 15, and with cteIng 100 the result is 16384*15/100 = "2457.6".
        Return CStr(CType((2 ^ 14), Double) * (CType(valor, Double) / CType(ucT.cteIng, Double)))

    End Function

    ''' <summary>
    ''' Segons el text dels Parametres es retorna un valor enter.
    ''' </summary>
    ''' <returns>Valor text</returns>
    Function DesferValorsVisualitzacio(ByVal valor As String, ByVal ucP As uCParam) As String
        ' Same scaling as the time overload, but on a parameter value. The scaled Double is
        ' written back into the String parameter by implicit conversion.
        Select Case ucP.nDec
            Case 1 'hi ha 1 decimal
                'Multiplicar per 10
                valor = CDbl(valor) * 10
            Case 2
                'Multiplicar per 100
                valor = CDbl(valor) * 100
        End Select

        ' For example, "2.25" with nDec 2 becomes 225, and with cteIng 450 the result is
        ' 16384*225/450 = "8192".
        Return CStr(CType((2 ^ 14), Double) * (CType(valor, Double) / CType(ucP.cteIng, Double)))
    End Function

End Module
