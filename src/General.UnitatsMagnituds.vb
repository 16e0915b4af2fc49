' Fills a set of module-level two-dimensional tables with fixed numeric constants, and maps a
' model string to a small integer code. LoadAdrecesTextUnitatsMagnituds only assigns literals and
' does not check or allocate anything. Every table it writes must already be dimensioned by other
' code before it runs, or the first out-of-range index throws. Each measure appears as a pair of
' tables: a base name (often ending in 1) and a partner ending in 2. The method writes both
' members of every pair, so each first value always has a matching second value. getTDevice reads
' one character of a model string and returns a code from 0 to 3, the same range as the first
' index the loader fills.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module General

    ''' <summary>
    ''' Writes only the cells listed below and leaves every other cell of these tables as it was. It
    ''' can therefore be called again without harm, since each call rewrites the same cells with the
    ''' same constants. The SAA_ and SAD_ families get column 0 of rows 0 to 3, except Intensitat,
    ''' which gets row 0, columns 1 to 4. The SAJ_ family gets columns 0 and 1 of rows 0 to 3. The
    ''' SNI_ family gets columns 0 and 1 of rows 0 to 3, for capacity and volume only.
    ''' </summary>
    Public Sub LoadAdrecesTextUnitatsMagnituds()

        'Correcciˇ Unitats i Text de Mesures de Temperatura 1 en Anglˇs
        For iaux As Integer = 0 To 3
            ' Every row from 0 to 3 receives the same constants in column 0, so the row index has
            ' no effect on the stored values here. The tables therefore need a first dimension
            ' upper bound of at least 3.
            SAA_AddUnitTmpGC(iaux, 0) = 106
            SAA_AddUnitTmpGC2(iaux, 0) = 20
            SAA_AddUnitTmpGK(iaux, 0) = 110
            SAA_AddUnitTmpGK2(iaux, 0) = 20
            SAA_AddUnitTmpGF(iaux, 0) = 74
            SAA_AddUnitTmpGF2(iaux, 0) = 20

            SAA_AddTxtTemperatura1(iaux, 0) = 214
            SAA_AddTxtTemperatura2(iaux, 0) = 16
        Next
        ' The SAD_ temperature tables receive exactly the same constants as the SAA_ ones above.
        ' If a value is edited in only one family, the two will no longer match.
        For iaux As Integer = 0 To 3
            SAD_AddUnitTmpGC(iaux, 0) = 106
            SAD_AddUnitTmpGC2(iaux, 0) = 20
            SAD_AddUnitTmpGK(iaux, 0) = 110
            SAD_AddUnitTmpGK2(iaux, 0) = 20
            SAD_AddUnitTmpGF(iaux, 0) = 74
            SAD_AddUnitTmpGF2(iaux, 0) = 20

            SAD_AddTxtTemperatura1(iaux, 0) = 214
            SAD_AddTxtTemperatura2(iaux, 0) = 16
        Next

        'Correcciˇ Unitats i Text de Mesures de Resistencia 1 en Anglˇs
        For iaux As Integer = 0 To 3
            ' Resistance uses the triple 54/20, 62/20 and 188/16. The tension, frequency and
            ' volume blocks below repeat that same triple for both the SAA_ and SAD_ families.
            SAA_AddUnitRstOhm(iaux, 0) = 54
            SAA_AddUnitRstOhm2(iaux, 0) = 20
            SAA_AddUnitRstKOhm(iaux, 0) = 62
            SAA_AddUnitRstKOhm2(iaux, 0) = 20

            SAA_AddTxtResistencia1(iaux, 0) = 188
            SAA_AddTxtResistencia2(iaux, 0) = 16
        Next
        For iaux As Integer = 0 To 3
            SAD_AddUnitRstOhm(iaux, 0) = 54
            SAD_AddUnitRstOhm2(iaux, 0) = 20
            SAD_AddUnitRstKOhm(iaux, 0) = 62
            SAD_AddUnitRstKOhm2(iaux, 0) = 20

            SAD_AddTxtResistencia1(iaux, 0) = 188
            SAD_AddTxtResistencia2(iaux, 0) = 16
        Next

        'Correcciˇ Unitats i Text de Mesures de Tensio 1 en Anglˇs
        For iaux As Integer = 0 To 3
            SAA_AddUnitTenVolts(iaux, 0) = 54
            SAA_AddUnitTenVolts2(iaux, 0) = 20
            SAA_AddUnitTenmVolts(iaux, 0) = 62
            SAA_AddUnitTenmVolts2(iaux, 0) = 20

            SAA_AddTxtTensio1(iaux, 0) = 188
            SAA_AddTxtTensio2(iaux, 0) = 16
        Next
        For iaux As Integer = 0 To 3
            SAD_AddUnitTenVolts(iaux, 0) = 54
            SAD_AddUnitTenVolts2(iaux, 0) = 20
            SAD_AddUnitTenmVolts(iaux, 0) = 62
            SAD_AddUnitTenmVolts2(iaux, 0) = 20

            SAD_AddTxtTensio1(iaux, 0) = 188
            SAD_AddTxtTensio2(iaux, 0) = 16
        Next


        'Correcciˇ Unitats i Text de Mesures de Frequencia 1 en Anglˇs
        For iaux As Integer = 0 To 3
            SAA_AddUnitFrqHz(iaux, 0) = 54
            SAA_AddUnitFrqHz2(iaux, 0) = 20
            SAA_AddUnitFrqKHz(iaux, 0) = 62
            SAA_AddUnitFrqKHz2(iaux, 0) = 20

            SAA_AddTxtFrequencia1(iaux, 0) = 188
            SAA_AddTxtFrequencia2(iaux, 0) = 16
        Next
        For iaux As Integer = 0 To 3
            SAD_AddUnitFrqHz(iaux, 0) = 54
            SAD_AddUnitFrqHz2(iaux, 0) = 20
            SAD_AddUnitFrqKHz(iaux, 0) = 62
            SAD_AddUnitFrqKHz2(iaux, 0) = 20

            SAD_AddTxtFrequencia1(iaux, 0) = 188
            SAD_AddTxtFrequencia2(iaux, 0) = 16
        Next

        'Correcciˇ Unitats i Text de Mesures de Capacitat 1 en Anglˇs
        For iaux As Integer = 0 To 3
            ' Capacitat has three unit pairs, like temperature, and copies the temperature
            ' constants in the same order: 106/20, 110/20, 74/20, and 214/16 for the text pair.
            SAA_AddUnitCapL(iaux, 0) = 106
            SAA_AddUnitCapL2(iaux, 0) = 20
            SAA_AddUnitCapDL(iaux, 0) = 110
            SAA_AddUnitCapDL2(iaux, 0) = 20
            SAA_AddUnitCapHL(iaux, 0) = 74
            SAA_AddUnitCapHL2(iaux, 0) = 20

            SAA_AddTxtCapacitat1(iaux, 0) = 214
            SAA_AddTxtCapacitat2(iaux, 0) = 16
        Next
        For iaux As Integer = 0 To 3
            SAD_AddUnitCapL(iaux, 0) = 106
            SAD_AddUnitCapL2(iaux, 0) = 20
            SAD_AddUnitCapDL(iaux, 0) = 110
            SAD_AddUnitCapDL2(iaux, 0) = 20
            SAD_AddUnitCapHL(iaux, 0) = 74
            SAD_AddUnitCapHL2(iaux, 0) = 20

            SAD_AddTxtCapacitat1(iaux, 0) = 214
            SAD_AddTxtCapacitat2(iaux, 0) = 16
        Next

        'Correcciˇ Unitats i Text de Mesures de Volumen 1 en Anglˇs
        For iaux As Integer = 0 To 3
            SAA_AddUnitVolM3(iaux, 0) = 54
            SAA_AddUnitVolM32(iaux, 0) = 20
            SAA_AddUnitVolDM3(iaux, 0) = 62
            SAA_AddUnitVolDM32(iaux, 0) = 20

            SAA_AddTxtVOLUM1(iaux, 0) = 188
            SAA_AddTxtVOLUM2(iaux, 0) = 16
        Next
        For iaux As Integer = 0 To 3
            SAD_AddUnitVolM3(iaux, 0) = 54
            SAD_AddUnitVolM32(iaux, 0) = 20
            SAD_AddUnitVolDM3(iaux, 0) = 62
            SAD_AddUnitVolDM32(iaux, 0) = 20

            SAD_AddTxtVOLUM1(iaux, 0) = 188
            SAD_AddTxtVOLUM2(iaux, 0) = 16
        Next

        'Correcciˇ Unitats i Text de Mesures d'Intensitat
        SAD_AddTxtIntensitat1(0, 1) = 169
        SAD_AddTxtIntensitat2(0, 1) = 19
        SAD_AddUnitIntmAMP1(0, 1) = 239
        SAD_AddUnitIntmAMP2(0, 1) = 20
        SAD_AddUnitIntAMP1(0, 1) = 203
        SAD_AddUnitIntAMP2(0, 1) = 20
        SAD_AddUnitIntKAMP1(0, 1) = 173
        SAD_AddUnitIntKAMP2(0, 1) = 22
        SAD_AddTxtIntensitat1(0, 2) = 182
        SAD_AddTxtIntensitat2(0, 2) = 19
        SAD_AddUnitIntmAMP1(0, 2) = 252
        SAD_AddUnitIntmAMP2(0, 2) = 20
        SAD_AddUnitIntAMP1(0, 2) = 216
        SAD_AddUnitIntAMP2(0, 2) = 20
        SAD_AddUnitIntKAMP1(0, 2) = 186
        SAD_AddUnitIntKAMP2(0, 2) = 22
        SAD_AddTxtIntensitat1(0, 3) = 135
        SAD_AddTxtIntensitat2(0, 3) = 19
        SAD_AddUnitIntmAMP1(0, 3) = 205
        SAD_AddUnitIntmAMP2(0, 3) = 20
        SAD_AddUnitIntAMP1(0, 3) = 169
        SAD_AddUnitIntAMP2(0, 3) = 20
        SAD_AddUnitIntKAMP1(0, 3) = 139
        SAD_AddUnitIntKAMP2(0, 3) = 22
        ' Column 4 repeats column 2 value for value, so changing one of these columns leaves it
        ' different from the other.
        SAD_AddTxtIntensitat1(0, 4) = 182
        SAD_AddTxtIntensitat2(0, 4) = 19
        SAD_AddUnitIntmAMP1(0, 4) = 252
        SAD_AddUnitIntmAMP2(0, 4) = 20
        SAD_AddUnitIntAMP1(0, 4) = 216
        SAD_AddUnitIntAMP2(0, 4) = 20
        SAD_AddUnitIntKAMP1(0, 4) = 186
        SAD_AddUnitIntKAMP2(0, 4) = 22

        ' The SAJ_ family writes every magnitude in one loop and adds a Proporcio unit/text pair
        ' that the SAA_ and SAD_ families do not have. Column 0 is the same for all four rows, and
        ' column 1 is split by row below.
        For iaux As Integer = 0 To 3
            ' Within one SAJ_ row, some unit pairs sit a fixed step apart. In column 0, RstKOhm is
            ' RstOhm plus 4 (201 to 205), TenmVolts is TenVolts plus 4 (213 to 217), and FrqKHz is
            ' FrqHz plus 8 (233 to 241).
            SAJ_AddUnitTmpGC(iaux, 0) = 101
            SAJ_AddUnitTmpGC2(iaux, 0) = 22
            SAJ_AddUnitTmpGK(iaux, 0) = 193
            SAJ_AddUnitTmpGK2(iaux, 0) = 22
            SAJ_AddUnitTmpGF(iaux, 0) = 109
            SAJ_AddUnitTmpGF2(iaux, 0) = 22

            SAJ_AddTxtTemperatura1(iaux, 0) = 31
            SAJ_AddTxtTemperatura2(iaux, 0) = 18

            SAJ_AddUnitRstOhm(iaux, 0) = 201
            SAJ_AddUnitRstOhm2(iaux, 0) = 22
            SAJ_AddUnitRstKOhm(iaux, 0) = 205
            SAJ_AddUnitRstKOhm2(iaux, 0) = 22

            SAJ_AddTxtResistencia1(iaux, 0) = 75
            SAJ_AddTxtResistencia2(iaux, 0) = 18

            SAJ_AddUnitTenVolts(iaux, 0) = 213
            SAJ_AddUnitTenVolts2(iaux, 0) = 22
            SAJ_AddUnitTenmVolts(iaux, 0) = 217
            SAJ_AddUnitTenmVolts2(iaux, 0) = 22

            SAJ_AddTxtTensio1(iaux, 0) = 115
            SAJ_AddTxtTensio2(iaux, 0) = 18

            SAJ_AddUnitFrqHz(iaux, 0) = 233
            SAJ_AddUnitFrqHz2(iaux, 0) = 22
            SAJ_AddUnitFrqKHz(iaux, 0) = 241
            SAJ_AddUnitFrqKHz2(iaux, 0) = 22

            SAJ_AddTxtFrequencia1(iaux, 0) = 178
            SAJ_AddTxtFrequencia2(iaux, 0) = 18

            SAJ_AddUnitCapL(iaux, 0) = 117
            SAJ_AddUnitCapL2(iaux, 0) = 22
            SAJ_AddUnitCapDL(iaux, 0) = 121
            SAJ_AddUnitCapDL2(iaux, 0) = 22
            SAJ_AddUnitCapHL(iaux, 0) = 73
            SAJ_AddUnitCapHL2(iaux, 0) = 22

            SAJ_AddTxtCapacitat1(iaux, 0) = 217
            SAJ_AddTxtCapacitat2(iaux, 0) = 17

            SAJ_AddUnitVolM3(iaux, 0) = 81
            SAJ_AddUnitVolM32(iaux, 0) = 22
            SAJ_AddUnitVolDM3(iaux, 0) = 89
            SAJ_AddUnitVolDM32(iaux, 0) = 22
            SAJ_AddTxtVOLUM1(iaux, 0) = 5
            SAJ_AddTxtVOLUM2(iaux, 0) = 18

            ' SAJ_AddUnitProp2 is 22 in column 0 but 21 in column 1 for every row.
            SAJ_AddUnitProp(iaux, 0) = 253
            SAJ_AddUnitProp2(iaux, 0) = 22
            SAJ_AddTxtProporcio1(iaux, 0) = 216
            SAJ_AddTxtProporcio2(iaux, 0) = 18

            ' Row 3 is the only row with its own column-1 constants. Rows 0, 1 and 2 all take the
            ' Else branch and end up identical in column 1.
            If iaux = 3 Then
                SAJ_AddUnitTmpGC(iaux, 1) = 43
                SAJ_AddUnitTmpGC2(iaux, 1) = 23
                SAJ_AddUnitTmpGK(iaux, 1) = 51
                SAJ_AddUnitTmpGK2(iaux, 1) = 23
                SAJ_AddUnitTmpGF(iaux, 1) = 135
                SAJ_AddUnitTmpGF2(iaux, 1) = 23

                SAJ_AddTxtTemperatura1(iaux, 1) = 225
                SAJ_AddTxtTemperatura2(iaux, 1) = 18

                ' Row 3 keeps the plus-4 step between Ohm and KOhm (143 to 147), the same as Volts
                ' to mVolts (155 to 159).
                SAJ_AddUnitRstOhm(iaux, 1) = 143
                SAJ_AddUnitRstOhm2(iaux, 1) = 23
                SAJ_AddUnitRstKOhm(iaux, 1) = 147
                SAJ_AddUnitRstKOhm2(iaux, 1) = 23

                SAJ_AddTxtResistencia1(iaux, 1) = 13
                SAJ_AddTxtResistencia2(iaux, 1) = 19

                SAJ_AddUnitTenVolts(iaux, 1) = 155
                SAJ_AddUnitTenVolts2(iaux, 1) = 23
                SAJ_AddUnitTenmVolts(iaux, 1) = 159
                SAJ_AddUnitTenmVolts2(iaux, 1) = 23
                SAJ_AddTxtTensio1(iaux, 1) = 53
                SAJ_AddTxtTensio2(iaux, 1) = 19

                SAJ_AddUnitFrqHz(iaux, 1) = 175
                SAJ_AddUnitFrqHz2(iaux, 1) = 23
                SAJ_AddUnitFrqKHz(iaux, 1) = 183
                SAJ_AddUnitFrqKHz2(iaux, 1) = 23

                SAJ_AddTxtFrequencia1(iaux, 1) = 116
                SAJ_AddTxtFrequencia2(iaux, 1) = 19

                SAJ_AddUnitCapL(iaux, 1) = 59
                SAJ_AddUnitCapL2(iaux, 1) = 23
                SAJ_AddUnitCapDL(iaux, 1) = 63
                SAJ_AddUnitCapDL2(iaux, 1) = 23
                SAJ_AddUnitCapHL(iaux, 1) = 15
                SAJ_AddUnitCapHL2(iaux, 1) = 23

                SAJ_AddTxtCapacitat1(iaux, 1) = 165
                SAJ_AddTxtCapacitat2(iaux, 1) = 18

                SAJ_AddUnitVolM3(iaux, 1) = 23
                SAJ_AddUnitVolM32(iaux, 1) = 23
                SAJ_AddUnitVolDM3(iaux, 1) = 31
                SAJ_AddUnitVolDM32(iaux, 1) = 23
                SAJ_AddTxtVOLUM1(iaux, 1) = 199
                SAJ_AddTxtVOLUM2(iaux, 1) = 18

                SAJ_AddUnitProp(iaux, 1) = 208
                SAJ_AddUnitProp2(iaux, 1) = 21
                SAJ_AddTxtProporcio1(iaux, 1) = 154
                SAJ_AddTxtProporcio2(iaux, 1) = 19

            Else

                ' Shared column-1 constants for rows 0 to 2. For example, GC is 204 with 22 and GK
                ' is 212 with 22, while GF uses 23 as its second value.
                SAJ_AddUnitTmpGC(iaux, 1) = 204
                SAJ_AddUnitTmpGC2(iaux, 1) = 22
                SAJ_AddUnitTmpGK(iaux, 1) = 212
                SAJ_AddUnitTmpGK2(iaux, 1) = 22
                SAJ_AddUnitTmpGF(iaux, 1) = 40
                SAJ_AddUnitTmpGF2(iaux, 1) = 23

                SAJ_AddTxtTemperatura1(iaux, 1) = 130
                SAJ_AddTxtTemperatura2(iaux, 1) = 18

                SAJ_AddUnitRstOhm(iaux, 1) = 48
                SAJ_AddUnitRstOhm2(iaux, 1) = 23
                SAJ_AddUnitRstKOhm(iaux, 1) = 52
                SAJ_AddUnitRstKOhm2(iaux, 1) = 23

                SAJ_AddTxtResistencia1(iaux, 1) = 174
                SAJ_AddTxtResistencia2(iaux, 1) = 18

                SAJ_AddUnitTenVolts(iaux, 1) = 60
                SAJ_AddUnitTenVolts2(iaux, 1) = 23
                SAJ_AddUnitTenmVolts(iaux, 1) = 64
                SAJ_AddUnitTenmVolts2(iaux, 1) = 23

                SAJ_AddTxtTensio1(iaux, 1) = 214
                SAJ_AddTxtTensio2(iaux, 1) = 18

                SAJ_AddUnitFrqHz(iaux, 1) = 80
                SAJ_AddUnitFrqHz2(iaux, 1) = 23
                SAJ_AddUnitFrqKHz(iaux, 1) = 88
                SAJ_AddUnitFrqKHz2(iaux, 1) = 23

                SAJ_AddTxtFrequencia1(iaux, 1) = 21
                SAJ_AddTxtFrequencia2(iaux, 1) = 19

                SAJ_AddUnitCapL(iaux, 1) = 220
                SAJ_AddUnitCapL2(iaux, 1) = 22
                SAJ_AddUnitCapDL(iaux, 1) = 224
                SAJ_AddUnitCapDL2(iaux, 1) = 22
                SAJ_AddUnitCapHL(iaux, 1) = 176
                SAJ_AddUnitCapHL2(iaux, 1) = 22

                SAJ_AddTxtCapacitat1(iaux, 1) = 70
                SAJ_AddTxtCapacitat2(iaux, 1) = 18

                SAJ_AddUnitVolM3(iaux, 1) = 114
                SAJ_AddUnitVolM32(iaux, 1) = 22
                SAJ_AddUnitVolDM3(iaux, 1) = 192
                SAJ_AddUnitVolDM32(iaux, 1) = 22
                SAJ_AddTxtVOLUM1(iaux, 1) = 104
                SAJ_AddTxtVOLUM2(iaux, 1) = 18

                SAJ_AddUnitProp(iaux, 1) = 113
                SAJ_AddUnitProp2(iaux, 1) = 21
                SAJ_AddTxtProporcio1(iaux, 1) = 59
                SAJ_AddTxtProporcio2(iaux, 1) = 19
            End If

        Next

        ' The SNI_ family covers only capacity and volume. This loop stops at row 2, so row 3 in
        ' column 0 gets its own constants in the next block. Within each row, CapDL is CapL plus 4
        ' (158 to 162) and VolDM3 is VolM3 plus 8 (102 to 110).
        For iaux As Integer = 0 To 2
            SNI_AddUnitCapL(iaux, 0) = 158
            SNI_AddUnitCapL2(iaux, 0) = 20
            SNI_AddUnitCapDL(iaux, 0) = 162
            SNI_AddUnitCapDL2(iaux, 0) = 20
            SNI_AddUnitCapHL(iaux, 0) = 122
            SNI_AddUnitCapHL2(iaux, 0) = 20

            SNI_AddTxtCapacitat1(iaux, 0) = 26
            SNI_AddTxtCapacitat2(iaux, 0) = 17
            SNI_AddUnitVolM3(iaux, 0) = 102
            SNI_AddUnitVolM32(iaux, 0) = 20
            SNI_AddUnitVolDM3(iaux, 0) = 110
            SNI_AddUnitVolDM32(iaux, 0) = 20
            ' SNI_AddTxtVolum1 is set to 0 for rows 0 to 2. This assignment still matters because
            ' 0 is written explicitly, whatever the cell held before.
            SNI_AddTxtVolum1(iaux, 0) = 0
            SNI_AddTxtVolum2(iaux, 0) = 17
        Next

        ' Row 3, column 0 uses a second value of 22 for each unit pair and 19 for each text pair,
        ' instead of the 20 and 17 used by rows 0 to 2. Its internal steps still hold: 247 to 251
        ' and 195 to 203.
        SNI_AddUnitCapL(3, 0) = 247
        SNI_AddUnitCapL2(3, 0) = 22
        SNI_AddUnitCapDL(3, 0) = 251
        SNI_AddUnitCapDL2(3, 0) = 22
        SNI_AddUnitCapHL(3, 0) = 215
        SNI_AddUnitCapHL2(3, 0) = 22

        SNI_AddTxtCapacitat1(3, 0) = 152
        SNI_AddTxtCapacitat2(3, 0) = 19

        SNI_AddUnitVolM3(3, 0) = 195
        SNI_AddUnitVolM32(3, 0) = 22
        SNI_AddUnitVolDM3(3, 0) = 203
        SNI_AddUnitVolDM32(3, 0) = 22
        SNI_AddTxtVolum1(3, 0) = 126
        SNI_AddTxtVolum2(3, 0) = 19


        ' In column 1 only rows 0 and 1 share constants. Rows 2 and 3 are each assigned separately
        ' below.
        For iaux As Integer = 0 To 1
            SNI_AddUnitCapL(iaux, 1) = 90
            SNI_AddUnitCapL2(iaux, 1) = 20
            SNI_AddUnitCapDL(iaux, 1) = 94
            SNI_AddUnitCapDL2(iaux, 1) = 20
            SNI_AddUnitCapHL(iaux, 1) = 58
            SNI_AddUnitCapHL2(iaux, 1) = 20

            SNI_AddTxtCapacitat1(iaux, 1) = 198
            SNI_AddTxtCapacitat2(iaux, 1) = 16
            SNI_AddUnitVolM3(iaux, 1) = 38
            SNI_AddUnitVolM32(iaux, 1) = 20
            SNI_AddUnitVolDM3(iaux, 1) = 46
            SNI_AddUnitVolDM32(iaux, 1) = 20
            SNI_AddTxtVolum1(iaux, 1) = 172
            SNI_AddTxtVolum2(iaux, 1) = 16
        Next

        ' Row 2, column 1 keeps the same step pattern as its neighbours: CapL 132 to CapDL 136,
        ' and VolM3 80 to VolDM3 88.
        SNI_AddUnitCapL(2, 1) = 132
        SNI_AddUnitCapL2(2, 1) = 20
        SNI_AddUnitCapDL(2, 1) = 136
        SNI_AddUnitCapDL2(2, 1) = 20
        SNI_AddUnitCapHL(2, 1) = 100
        SNI_AddUnitCapHL2(2, 1) = 20

        SNI_AddTxtCapacitat1(2, 1) = 4
        SNI_AddTxtCapacitat2(2, 1) = 17
        SNI_AddUnitVolM3(2, 1) = 80
        SNI_AddUnitVolM32(2, 1) = 20
        SNI_AddUnitVolDM3(2, 1) = 88
        SNI_AddUnitVolDM32(2, 1) = 20
        SNI_AddTxtVolum1(2, 1) = 234
        SNI_AddTxtVolum2(2, 1) = 16

        ' Row 3, column 1 completes the column. After this, every SNI_ cell in rows 0 to 3,
        ' columns 0 and 1 has been written.
        SNI_AddUnitCapL(3, 1) = 180
        SNI_AddUnitCapL2(3, 1) = 20
        SNI_AddUnitCapDL(3, 1) = 184
        SNI_AddUnitCapDL2(3, 1) = 20
        SNI_AddUnitCapHL(3, 1) = 148
        SNI_AddUnitCapHL2(3, 1) = 20

        SNI_AddTxtCapacitat1(3, 1) = 81
        SNI_AddTxtCapacitat2(3, 1) = 17
        SNI_AddUnitVolM3(3, 1) = 128
        SNI_AddUnitVolM32(3, 1) = 20
        SNI_AddUnitVolDM3(3, 1) = 136
        SNI_AddUnitVolDM32(3, 1) = 20
        SNI_AddTxtVolum1(3, 1) = 55
        SNI_AddTxtVolum2(3, 1) = 17

    End Sub

    ''' <summary>
    ''' Maps the character at index 6 of the model string to a code from 0 to 3. Nothing else in the
    ''' string is examined.
    ''' </summary>
    Public Function getTDevice(ByVal model As String) As Integer
        ' Substring(6, 1) needs a string of at least 7 characters, or it throws
        ' ArgumentOutOfRangeException. A Nothing model throws before the Select is reached. For
        ' example, for "ABCDEF8", index 6 is "8".
        Dim codi As String = model.Substring(6, 1)

        ' The mapping is not in ascending order: "3" gives 1, "8" gives 2, and "4" gives 3. With
        ' the "8" example above, the function returns 2.
        Select Case codi
            Case "0"
                Return 0
            Case "3"
                Return 1
            Case "4"
                Return 3
            Case "8"
                Return 2
            ' Any character other than 3, 4 or 8 returns 0, the same result as "0". A caller
            ' cannot tell an unrecognised model apart from a "0" model.
            Case Else
                Return 0
        End Select

    End Function

End Module
