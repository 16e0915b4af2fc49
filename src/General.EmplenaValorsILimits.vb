' Converts user-entered values into two-byte pairs and writes them into the shared Valors buffer
' at the shared cursor idxV, and loads the tables of version limits for each device family. Each
' emplenaValors routine converts its input with DesferValorsVisualitzacio and passes the result to
' NumTo2Bytes. NumTo2Bytes receives Valors(idxV + 1) before Valors(idxV), and idxV then moves
' forward by 2. The order of the calls therefore sets the byte layout, and idxV must already point
' at the first free slot.
Option Strict Off
Option Explicit On
Partial Module General
#Region "Mètodes"
    Public Sub emplenaValorsTB_TMR(ByVal ucT As uCTRL, Optional ByVal detRepNotArr As Boolean = True)

        Dim det_rep_TMR As String

        ' When the flag is True, this writes two pairs, DET and then REP, and moves idxV forward
        ' by 4. Otherwise it writes one ARR pair and moves idxV forward by 2. For example, with
        ' idxV = 10 and the flag True, DET goes to slots 10–11, REP goes to 12–13, and idxV ends
        ' at 14.
        If detRepNotArr = True Then

            det_rep_TMR = DesferValorsVisualitzacio(ucT, "DET")

            Call NumTo2Bytes(det_rep_TMR, Valors(idxV + 1), Valors(idxV))
            idxV = idxV + 2

            det_rep_TMR = DesferValorsVisualitzacio(ucT, "REP")

            Call NumTo2Bytes(det_rep_TMR, Valors(idxV + 1), Valors(idxV))
            idxV = idxV + 2

        Else
            det_rep_TMR = DesferValorsVisualitzacio(ucT, "ARR")

            Call NumTo2Bytes(det_rep_TMR, Valors(idxV + 1), Valors(idxV))
            idxV = idxV + 2

        End If

    End Sub
    ''' <summary>
    ''' This overload converts the text using the limits and format of the given parameter control.
    ''' </summary>
    Public Sub emplenaValorsTB(ByVal txt As String, ByVal ucp As uCParam)
        Dim val2B As String

        val2B = DesferValorsVisualitzacio(txt, ucp)

        Call NumTo2Bytes(val2B, Valors(idxV + 1), Valors(idxV))
        idxV = idxV + 2
    End Sub

    ''' <summary>
    ''' This overload scales the text with two constants and a decimal count before it is packed.
    ''' </summary>
    Public Sub emplenaValorsTB(ByVal txt As String, ByVal ct1 As Double, ByVal ct2 As Double, ByVal nDec As Integer)
        Dim val2B As Object
        val2B = DesferValorsVisualitzacio(txt, ct1, ct2, nDec)
        Call NumTo2Bytes(val2B, Valors(idxV + 1), Valors(idxV))
        idxV = idxV + 2
    End Sub

    ''' <summary>
    ''' This overload converts the text according to a data-type code and a decimal count.
    ''' </summary>
    Public Sub emplenaValorsTB(ByVal txt As String, ByVal tDada As String, ByVal nDec As Integer)
        Dim val2B As Object
        val2B = DesferValorsVisualitzacio(txt, tDada, nDec)
        Call NumTo2Bytes(val2B, Valors(idxV + 1), Valors(idxV))
        idxV = idxV + 2
    End Sub


    'monta els limits de versio per a disposar d'ells en cas d'orde d'escriptura de la versio de l'equip (no es modificableSS)
    Public Sub LoadLimitsVersio()


        ' In every table, the first index (0–3) is the row, the second is the period, and the
        ' third is the slot. Each entry holds a three-digit text value.
        Dim iper As Integer
        Dim i As Integer

        'TROM de SAA
        For iper = 0 To 6
            For i = 0 To 3
                vLimitTROM_SAA(i, iper, 0) = "000"
                vLimitTROM_SAA(i, iper, 1) = "001"
                ' Period 3 is the only period whose third TROM slot is "001". Every other period
                ' gets "004" there.
                If iper = 3 Then
                    vLimitTROM_SAA(i, iper, 2) = "001"
                Else
                    vLimitTROM_SAA(i, iper, 2) = "004"
                End If
            Next i
        Next iper

        'FW de SAA
        vLimitFW_SAA(0, 5, 0) = "007"
        vLimitFW_SAA(3, 5, 0) = "007"
        vLimitFW_SAA(0, 6, 0) = "004"

        For iper = 0 To 6
            For i = 0 To 3
                vLimitFW_SAB(i, iper, 0) = "002"
            Next i
        Next iper

        'TROM de sad

        For iper = 0 To 0
            ' For SAD, SAJ and SNI only period 0 is filled. Each of them fills all four rows.
            For i = 0 To 3
                vLimitTROM_SAD(i, iper, 0) = "000"
                vLimitTROM_SAD(i, iper, 1) = "001"
                vLimitTROM_SAD(i, iper, 2) = "002"
                vLimitTROM_SAD(i, iper, 3) = "003"
                vLimitTROM_SAD(i, iper, 4) = "004"
                vLimitTROM_SAD(i, iper, 5) = "005"
                'FW de SAD 
                vLimitFW_SAD(i, iper, 0) = "006"
                vLimitFW_SAD(i, iper, 1) = "009"
            Next i
        Next iper

        'TROM de SAJ
        For iper = 0 To 0
            For i = 0 To 3
                vLimitTROM_SAJ(i, iper, 0) = "000"
                vLimitTROM_SAJ(i, iper, 1) = "001"
                vLimitTROM_SAJ(i, iper, 2) = "008"
                ' Only row 0 gets a SAJ firmware limit.
                If i = 0 Then
                    vLimitFW_SAJ(i, iper, 0) = "009"
                    'En els equips actualitzats de versió passen a dir d'actualització 9 enlloc de 8
                End If
                vLimitTROM_SAJ(i, iper, 3) = "013"
            Next i
        Next iper

        ' TROM de SNI
        For iper = 0 To 0
            For i = 0 To 3
                vLimitTROM_SNI(i, iper, 0) = "000"
                vLimitFW_SNI(i, iper, 0) = "008"
            Next i
        Next iper
        ' The SNI slots 1 and 2 are filled in separate loops over the same range. The result is
        ' the same as filling them in one loop.
        For iper = 0 To 0
            For i = 0 To 3
                vLimitTROM_SNI(i, iper, 1) = "002"
            Next i
        Next iper
        For iper = 0 To 0
            For i = 0 To 3
                vLimitTROM_SNI(i, iper, 2) = "007"
            Next i
        Next iper
        'FW de SVA
        For iper = 0 To 6
            For i = 0 To 3
                ' Rows 0, 1 and 2 of period 3 get "005", "007" and "006". Row 0 of period 4 gets
                ' "001". Every other entry gets "000".
                If iper = 3 And i <> 3 Then
                    If i = 0 Then
                        vLimitFW_SVA(i, iper, 0) = "005"
                    ElseIf i = 1 Then
                        vLimitFW_SVA(i, iper, 0) = "007"
                    Else
                        vLimitFW_SVA(i, iper, 0) = "006"
                    End If
                Else
                    If iper = 4 And i = 0 Then
                        vLimitFW_SVA(i, iper, 0) = "001"
                    Else
                        vLimitFW_SVA(i, iper, 0) = "000"
                    End If
                End If
            Next i
        Next iper
        'FW de SVO i SVP
        vLimitFW_SVO(0, 1, 0) = "001"
        ' SVO limits are set only for periods 1, 2 and 5. In period 5, rows 0 and 2 get "008".
        vLimitFW_SVO(1, 1, 0) = "000"
        vLimitFW_SVO(2, 1, 0) = "000"
        vLimitFW_SVO(3, 1, 0) = "000"

        vLimitFW_SVO(0, 2, 0) = "001"
        vLimitFW_SVO(1, 2, 0) = "000"
        vLimitFW_SVO(2, 2, 0) = "000"
        vLimitFW_SVO(3, 2, 0) = "000"

        vLimitFW_SVO(0, 5, 0) = "008"
        vLimitFW_SVO(1, 5, 0) = "000"
        vLimitFW_SVO(2, 5, 0) = "008"
        vLimitFW_SVO(3, 5, 0) = "000"

        ' SVP limits are set only for period 2. Rows 0 and 2 get "005".
        vLimitFW_SVP(0, 2, 0) = "005"
        vLimitFW_SVP(1, 2, 0) = "000"
        vLimitFW_SVP(2, 2, 0) = "005"
        vLimitFW_SVP(3, 2, 0) = "000"

    End Sub
#End Region
End Module
