' Converts raw instrument counts, given as text and decoded by Hex2Dec, into formatted display
' values, and converts displayed values back into raw counts. Most conversions are a ratio against
' 16384: a display value is a constant times raw / 16384, and the reverse is 16384 times value /
' constant. The constant comes from one of three sources: a measured-variable name plus the range
' text in Gama(NodeActiu), a uCParam, or the caller. ndec sets the decimal places: the display
' side divides by 10 or 100 and the reverse side multiplies back first. The FE2CteIng functions
' derive an integer constant from a full-scale value.
Partial Module General

    ''' <summary>
    ''' Reverses the variable-based AdaptaValorsVisualitzacio using the same ct2 tables, returning
    ''' 16384 * valor / ct2 as text. Example: VDC with range 24V gives ct2 1600, so a shown 160.0
    ''' with ndec 1 becomes 1600, then 16384 * 1600 / 1600 = 16384. The result is the decimal count
    ''' as a string, with no hexadecimal re-encoding.
    ''' </summary>
    Public Function DesferValorsVisualitzacio(ByVal valor As Object, ByVal variable As Object, ByVal ndec As Object) As String
        Dim ct1 As Integer
        Dim ct2 As Integer

        ' Undoes the division by 10 or 100 that the display functions apply for one or two
        ' decimals; any other ndec leaves valor as given.
        Select Case ndec
            Case 1
                valor = valor * 10
            Case 2
                valor = valor * 100
        End Select

        ' Every matched branch sets ct1 to 16384 and picks ct2 from the range. If the variable or
        ' the range matches no case, both stay at their default of 0. These tables must stay
        ' identical to those in AdaptaValorsVisualitzacio, or a displayed value will no longer map
        ' back to its count.
        Select Case variable
            Case "VAC", "VFF"
                ct1 = 16384
                ' Voltage ranges here go through CInt, so the range text must be numeric. The VDC,
                ' VR and EXT branches compare the text upper-cased, and the current branches also
                ' trim it.
                Select Case (CInt(Gama(NodeActiu)))
                    Case 110
                        ct2 = 232
                    Case 230
                        ct2 = 456
                    Case 400
                        ct2 = 784
                    Case 440
                        ct2 = 832
                    Case 500
                        ct2 = 952
                    Case 690
                        ct2 = 1320
                End Select
            ' Differs from VAC and VFF only at range 110, where ct2 is 2320 instead of 232.
            Case "VFN"
                ct1 = 16384
                Select Case (CInt(Gama(NodeActiu)))
                    Case 110
                        ct2 = 2320
                    Case 230
                        ct2 = 456
                    Case 400
                        ct2 = 784
                    Case 440
                        ct2 = 832
                    Case 500
                        ct2 = 952
                    Case 690
                        ct2 = 1320
                End Select

            ' Only range 500 is mapped, and ct2 equal to ct1 makes the displayed value equal the
            ' raw count.
            Case "EXT_VAC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "500"
                        ct2 = 16384
                End Select

            Case "VCC"
                ' DC Current converters (only for new devices)
                ct1 = 16384

                Select Case (CInt(Gama(NodeActiu)))
                    Case 110
                        ct2 = 456
                    Case 230
                        ct2 = 456
                    Case 400
                        ' NO ES CARREGA LA CTE D'INGENIERIA / 2 PER CALCULAR, 
                        ' PER TANT ES DIVIDEIX PER DOS EL RESULTAT DE CONVERSIO DE HEX2DEC
                        ct2 = 456
                    Case 440
                        ct2 = 456
                    Case 690
                        ct2 = 456
                End Select

            Case "VDC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "24V"
                        ct2 = 1600
                    Case "48V"
                        ct2 = 9120
                    Case "125"
                        ct2 = 832
                    Case "V10"
                        ct2 = 1280
                End Select
            Case "EXT_VDC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "500"
                        ct2 = 8192
                End Select

            Case "VR"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "24V"
                        ct2 = 2280
                    Case "48V"
                        ct2 = 2280
                    Case "125"
                        ct2 = 2280
                    Case "500"
                        ct2 = 2048
                End Select

            ' For AC current, 10A uses 1024, whereas ICC below uses 4096 for every listed range.
            Case "IAC"
                ct1 = 16384

                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02", "A20", "A25"
                        ct2 = 3200
                    Case "1A", "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 1024
                        ' Amb aquest canvi treiem la mesura de corrrents de Sobrecàrrega.
                        ' Quan tornem a la normalitat hem de treure la següent linia !!!!
                    Case "V10"
                        ct2 = 4096
                End Select

            Case "ICC"
                ct1 = 16384

                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02", "A20", "A25"
                        ct2 = 4096
                    Case "1A", "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 4096
                        ' Amb aquest canvi treiem la mesura de corrrents de Sobrecàrrega.
                        ' Quan tornem a la normalitat hem de treure la següent linia !!!!
                    Case "V10"
                        ct2 = 4096
                End Select

            ' The 1A constant is 64, which AdaptaValorsVisualitzacio writes as 640 / 10.
            Case "IDC"
                ct1 = 16384
                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02"
                        ct2 = 2560
                    Case "A20", "A25"
                        ct2 = 1280
                    Case "1A"
                        ct2 = 64
                    Case "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 640
                    Case "V10"
                        ct2 = 4096
                End Select

            Case "IR"
                ct1 = 16384
                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02"
                        ct2 = 4096
                    Case "A20", "A25"
                        ct2 = 4096
                    Case "1A"
                        ct2 = 4096
                    Case "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 4096
                    Case "V10"
                        ct2 = 4096
                End Select
        End Select
        ' The Double quotient is converted implicitly to the String result.
        DesferValorsVisualitzacio = ct1 * (valor / ct2)
    End Function

    ''' <summary>
    ''' Reverse of the four-argument AdaptaValorsVisualitzacio when given the same ct1 and ct2: that
    ''' one returns ct1 * raw / ct2, this one ct2 * valor / ct1. The roles are swapped relative to
    ''' the variable-based pair, where ct1 is the 16384 divisor on the display side.
    ''' </summary>
    Public Function DesferValorsVisualitzacio(ByVal valor As Object, ByVal ct1 As Object, ByVal ct2 As Object, ByVal ndec As Object) As String
        Select Case ndec
            Case 1
                valor = valor * 10
            Case 2
                valor = valor * 100
        End Select
        DesferValorsVisualitzacio = ct2 * (valor / ct1)
    End Function

    ''' <summary>
    ''' Display conversion driven by a uCParam: the Hex2Dec result is scaled by ucP.cteIng / 16384,
    ''' then divided and formatted according to ucP.nDec. Example: cteIng 2300, nDec 1 and a decoded
    ''' 8192 give 1150, shown as 115.0.
    ''' </summary>
    Public Function AdaptaValorsVisualitzacio(ByVal valor As String, ByVal ucP As uCParam) As Object
        Dim valorfinalcor As Object
        valor = Hex2Dec(valor)

        valorfinalcor = ucP.cteIng * (CDbl(valor) / 16384)

        ' An nDec outside 0 to 2 returns the unformatted number.
        Select Case ucP.nDec
            Case 0

                ' The "0." pattern rounds to a whole number.
                valorfinalcor = Format(valorfinalcor, "0.")
            Case 1
                valorfinalcor = Format(valorfinalcor / 10, "0.0")
            Case 2

                valorfinalcor = Format(valorfinalcor / 100, "0.00")
        End Select
        AdaptaValorsVisualitzacio = valorfinalcor
    End Function

    ''' <summary>
    ''' Display side of the variable-based pair: ct2 * raw / 16384, using the same tables as
    ''' DesferValorsVisualitzacio. Example: VAC with range 230 gives ct2 456, and a decoded 8192
    ''' gives 456 * 0.5 = 228, shown as 228 with ndec 0.
    ''' </summary>
    Public Function AdaptaValorsVisualitzacio(ByVal valor As Object, ByVal variable As Object, ByVal ndec As Object) As Object
        Dim valorfinalcor As Object
        Dim ct1 As Integer
        Dim ct2 As Integer

        ' From here on, valor holds the Hex2Dec result instead of the input text.
        valor = Hex2Dec(CStr(valor))

        Select Case variable
            Case "VAC", "VFF"
                ct1 = 16384
                Select Case (CInt(Gama(NodeActiu)))
                    Case 110
                        ct2 = 232
                    Case 230
                        ct2 = 456
                    Case 400
                        ct2 = 784
                    Case 440
                        ct2 = 832
                    Case 500
                        ct2 = 952
                    Case 690
                        ct2 = 1320
                End Select
            Case "VFN"
                ct1 = 16384
                Select Case (CInt(Gama(NodeActiu)))
                    Case 110
                        ct2 = 2320
                    Case 230
                        ct2 = 456
                    Case 400
                        ct2 = 784
                    Case 440
                        ct2 = 832
                    Case 500
                        ct2 = 952
                    Case 690
                        ct2 = 1320
                End Select


            ' With ct2 equal to ct1, the display equals the raw count.
            Case "EXT_VAC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "500"
                        ct2 = 16384
                End Select

            ' Every listed range yields the same ct2 of 456.
            Case "VCC"
                ' DC Current converters (only for new devices)
                ct1 = 16384

                Select Case (CInt(Gama(NodeActiu)))
                    Case "110"
                        ct2 = 456
                    Case "230"
                        ct2 = 456
                    Case "400"
                        ' NO ES CARREGA LA CTE D'INGENIERIA / 2 PER CALCULAR, 
                        ' PER TANT ES DIVIDEIX PER DOS EL RESULTAT DE CONVERSIO DE HEX2DEC
                        ct2 = 456
                    Case "440"
                        ct2 = 456
                    Case "690"
                        ct2 = 456
                End Select

            Case "VDC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "24V"
                        ct2 = 1600
                    Case "48V"
                        ct2 = 9120
                    Case "125"
                        ct2 = 832
                    Case "V10"
                        ct2 = 1280
                End Select
            ' A ct2 of 8192 shows half the raw count.
            Case "EXT_VDC"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "500"
                        ct2 = 8192
                End Select

            Case "VR"
                ct1 = 16384
                Select Case Gama(NodeActiu).ToUpper
                    Case "24V"
                        ct2 = 2280
                    Case "48V"
                        ct2 = 2280
                    Case "125"
                        ct2 = 2280
                    Case "500"
                        ct2 = 2048
                End Select
            Case "IAC"
                ct1 = 16384

                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02", "A20", "A25"
                        ct2 = 3200
                    Case "1A", "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 1024
                        ' Amb aquest canvi treiem la mesura de corrrents de Sobrecàrrega.
                        ' Quan tornem a la normalitat hem de treure la següent linia !!!!
                    Case "V10"
                        ct2 = 4096
                End Select

            Case "ICC"
                ct1 = 16384

                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02", "A20", "A25"
                        ct2 = 4096
                    Case "1A", "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 4096
                        ' Amb aquest canvi treiem la mesura de corrrents de Sobrecàrrega.
                        ' Quan tornem a la normalitat hem de treure la següent linia !!!!
                    Case "V10"
                        ct2 = 4096
                End Select

            Case "IDC"
                ct1 = 16384
                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02"
                        ct2 = 2560
                    Case "A20", "A25"
                        ct2 = 1280
                    Case "1A"
                        ' 640 / 10 evaluates to 64, the same 1A constant that
                        ' DesferValorsVisualitzacio uses.
                        ct2 = 640 / 10
                    Case "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 640
                    Case "V10"
                        ct2 = 4096
                End Select

            Case "IR"
                ct1 = 16384
                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "2MA", "A02"
                        ct2 = 4096
                    Case "A20", "A25"
                        ct2 = 4096
                    Case "1A"
                        ct2 = 4096
                    Case "5A"
                        ct2 = 4096
                    Case "10A"
                        ct2 = 4096
                    Case "V10"
                        ct2 = 4096
                End Select
        End Select


        ' If no branch matched, ct1 and ct2 are both still 0 here.
        valorfinalcor = ct2 * (valor / ct1)
        ' The division by 10 or 100 here is what DesferValorsVisualitzacio multiplies back; other
        ' ndec values return the unformatted number.
        Select Case ndec
            Case 0
                valorfinalcor = Format(valorfinalcor, "0.")
            Case 1
                valorfinalcor = Format(valorfinalcor / 10, "0.0")
            Case 2
                valorfinalcor = Format(valorfinalcor / 100, "0.00")
        End Select
        AdaptaValorsVisualitzacio = valorfinalcor
    End Function

    ''' <summary>
    ''' Alternate scaling for IDC only. For 1A and 5A, ct2 is ten times the constant in
    ''' AdaptaValorsVisualitzacio (640 versus 64, 40960 versus 4096), and 10A uses 10240 instead of
    ''' 640, so the same count shows a larger value. Example: 1A with a decoded 16384 and ndec 1
    ''' gives 640, shown as 64.0. Any other variable or range leaves ct2 at 0.
    ''' </summary>
    Public Function AdaptaValorsVisualitzacio2(ByVal valor As Object, ByVal variable As Object, ByVal ndec As Object) As Object
        Dim valorfinalcor As Object
        Dim ct1 As Integer
        Dim ct2 As Integer

        valor = Hex2Dec(CStr(valor))

        Select Case variable
            Case "IDC"
                ct1 = 16384
                Select Case Trim(Gama(NodeActiu)).ToUpper
                    Case "1A"
                        ct2 = 640
                    Case "5A"
                        ct2 = 40960
                    Case "10A"
                        ct2 = 10240
                End Select
        End Select


        valorfinalcor = ct2 * (valor / ct1)
        Select Case ndec
            Case 0
                valorfinalcor = Format(valorfinalcor, "0.")
            Case 1
                valorfinalcor = Format(valorfinalcor / 10, "0.0")
            Case 2
                valorfinalcor = Format(valorfinalcor / 100, "0.00")
        End Select
        AdaptaValorsVisualitzacio2 = valorfinalcor
    End Function

    ''' <summary>
    ''' Caller-supplied constants, with display = ct1 * raw / ct2. Example: ct1 100, ct2 400 and a
    ''' decoded 800 give 200. Feeding 200 with the same pair and ndec 0 to DesferValorsVisualitzacio
    ''' gives 400 * 200 / 100 = 800 again.
    ''' </summary>
    Public Function AdaptaValorsVisualitzacio(ByVal valor As Object, ByVal ct1 As Object, ByVal ct2 As Object, ByVal ndec As Object) As Object
        Dim valorfinalcor As Object

        valor = Hex2Dec(CStr(valor))

        valorfinalcor = ct1 * (valor / ct2)
        Select Case ndec
            Case 0

                valorfinalcor = Format(valorfinalcor, "0.")
            Case 1

                valorfinalcor = Format(valorfinalcor / 10, "0.0")
            Case 2

                valorfinalcor = Format(valorfinalcor / 100, "0.00")
        End Select
        AdaptaValorsVisualitzacio = valorfinalcor
    End Function

    ''' <summary>
    ''' Normalizes the decoded full scale into the thousands: values below 100 are multiplied by 100
    ''' and values below 1000 by 10. The result is then scaled by 16384 / 12800 (1.28) and capped at
    ''' 12800. Example: a decoded 25 becomes 2500, then 3200; a decoded 250 also gives 3200.
    ''' </summary>
    Public Function FE2CteIng_DC(ByVal FEscala As String) As Integer
        Dim cteIng As Integer

        ' Hex2Dec is evaluated again in each test and each formula rather than stored once.
        If Hex2Dec(FEscala) < 100 Then
            cteIng = ((Hex2Dec(FEscala) * 100) * 16384) / 12800
        ElseIf Hex2Dec(FEscala) < 1000 Then
            cteIng = ((Hex2Dec(FEscala) * 10) * 16384) / 12800
        Else
            ' Values of 1000 or more are used unchanged, so a decoded 10000 or above reaches the
            ' 12800 cap.
            cteIng = (Hex2Dec(FEscala) * 16384) / 12800
        End If

        '         (4000 * 16384) / 12800 = 5120       
        If (cteIng >= 12800) Then cteIng = 12800

        ' Assigning the Double result to the Integer rounds it to a whole number.
        FE2CteIng_DC = cteIng
    End Function

    ''' <summary>
    ''' Skips the normalization: the decoded value is scaled by 1.28 directly and capped at 12800
    ''' the same way. Example: 1000 gives 1280, and 250 gives 320 rather than the 3200 of the
    ''' single-argument overload.
    ''' </summary>
    Public Function FE2CteIng_DC(ByVal FEscala As String, ByVal ndec As Integer) As Integer
        Dim cteIng As Integer

        cteIng = (Hex2Dec(FEscala) * 16384) / 12800


        If (cteIng >= 12800) Then cteIng = 12800

        FE2CteIng_DC = cteIng
    End Function

    ''' <summary>
    ''' Same normalization as FE2CteIng_DC, but scaled by 16384 / 16000 (1.024). Example: a decoded
    ''' 230 becomes 2300, then 2355.2, stored as 2355; a decoded 5 becomes 500, then 512.
    ''' </summary>
    Public Function FE2CteIng_AC(ByVal FEscala As String) As Integer
        Dim cteIng As Integer

        If Hex2Dec(FEscala) < 100 Then
            cteIng = ((Hex2Dec(FEscala) * 100) * 16384) / 16000
        ElseIf Hex2Dec(FEscala) < 1000 Then
            cteIng = ((Hex2Dec(FEscala) * 10) * 16384) / 16000
        Else
            cteIng = (Hex2Dec(FEscala) * 16384) / 16000
        End If

        ' A normalized value of 10000 gives 10240, which this cap lowers to 10238.
        If (cteIng >= 10239) Then cteIng = 10238

        FE2CteIng_AC = cteIng
    End Function


End Module
