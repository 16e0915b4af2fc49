' Converts between hexadecimal text and numbers, splits a byte into bits, reads and writes
' configuration files, drives the open and save dialogs, and checks loaded files and typed values.
' Configuration and data files all use file number 1, so GuardaConfig, SaveConfiguracio and
' LoadConfiguracio must never overlap. Opening runs recuperarFitxer → openfile → LoadConfiguracio,
' which fills Valors, NomModelT and NumVersioT; controlTipusFile and ctrlVersions check those, and
' then NouFormulari opens a form. Saving goes savefile ↔ savefileas → SaveConfiguracio.
' deviceStr2deviceIdx gives the index into userConfigPath, whose folders GuardaConfig writes back
' to disk.
Partial Module General
    'FUNCIONS quan necesitam canviar de decimals --> cm x 10, m x 100, km x 1000
    Public Function FE2ndec(ByVal FEscala As String) As Object
        ' Picks a number of decimals from a hex scale. For example, "A" (10) gives 2, "64" (100)
        ' gives 1 and "3E8" (1000) gives 0. Hex2Dec is called up to twice on the same text.
        If Hex2Dec(FEscala) < 100 Then
            Return (2)
        ElseIf Hex2Dec(FEscala) < 1000 Then
            Return (1)
        Else
            Return (0)
        End If
    End Function

    'CONVERTEIX VALOR HEXADECIMAL <--> DECIMAL
    Function Hex2Dec(ByVal valor As String) As Object
        ' Reads up to four hex digits, left-padded with "0", with weights 4096, 256, 16 and 1. For
        ' example, "1A3" gives 0*4096 + 1*256 + 10*16 + 3 = 419. Empty text or text longer than
        ' four characters matches no case, so every digit stays Nothing, ValDec maps it to 0, and
        ' the result is 0.
        Dim co As String
        Dim un As String
        Dim dc As String
        Dim mil As String
        Select Case Len(valor)
            Case 1
                co = "0"
                dc = "0"
                mil = "0"
                un = valor.Substring(0, 1)
            Case 2
                co = "0"
                dc = "0"
                mil = valor.Substring(0, 1)
                un = valor.Substring(1, 1)
            Case 3
                co = "0"
                dc = valor.Substring(0, 1)
                mil = valor.Substring(1, 1)
                un = valor.Substring(2, 1)
            Case 4
                co = valor.Substring(0, 1)
                dc = valor.Substring(1, 1)
                mil = valor.Substring(2, 1)
                un = valor.Substring(3, 1)
        End Select
        Return ((ValDec(co) * 4096) + (ValDec(dc) * 256) + (ValDec(mil) * 16) + (ValDec(un)))

    End Function
    ''' <summary>
    ''' Always builds four hex digits, peeling off the 4096s, 256s and 16s in turn. For example, 419
    ''' gives 0, then 1 (remainder 163), then A (remainder 3), then 3, so the result is "01A3". The
    ''' last digit is the rounded remainder, so a fractional input is rounded rather than cut. The
    ''' leading digit only fits below 65536.
    ''' </summary>
    Public Function Dec2Hex(ByVal valor As Double) As String
        Dim string_dec2Hex As String
        string_dec2Hex = valHex(System.Math.Round(Int(valor / 4096), 0))
        valor = valor - (Int(valor / 4096) * 4096)

        string_dec2Hex = string_dec2Hex & valHex(System.Math.Round(Int(valor / 256), 0))
        valor = valor - (Int(valor / 256) * 256)

        string_dec2Hex = string_dec2Hex & valHex(System.Math.Round(Int(valor / 16), 0))
        valor = valor - (Int(valor / 16) * 16)

        string_dec2Hex = string_dec2Hex & valHex(System.Math.Round(valor, 0))

        Return (string_dec2Hex)
    End Function

    ''' <summary>
    ''' Maps 0–15 to one uppercase hex character. Any other value leaves valorHex unassigned, so the
    ''' result is Nothing.
    ''' </summary>
    Public Function valHex(ByVal num As Integer) As String
        'num és un valor Decimal que pujo a HEXADECIMAL
        Dim valorHex As String
        If num = 0 Then valorHex = "0"
        If num = 1 Then valorHex = "1"
        If num = 2 Then valorHex = "2"
        If num = 3 Then valorHex = "3"
        If num = 4 Then valorHex = "4"
        If num = 5 Then valorHex = "5"
        If num = 6 Then valorHex = "6"
        If num = 7 Then valorHex = "7"
        If num = 8 Then valorHex = "8"
        If num = 9 Then valorHex = "9"
        If num = 10 Then valorHex = "A"
        If num = 11 Then valorHex = "B"
        If num = 12 Then valorHex = "C"
        If num = 13 Then valorHex = "D"
        If num = 14 Then valorHex = "E"
        If num = 15 Then valorHex = "F"
        Return valorHex
    End Function
    ''' <summary>
    ''' Only digits and uppercase A–F are recognised. Lowercase letters or any other text leave a at
    ''' 0.
    ''' </summary>
    Public Function ValDec(ByVal numHex As String) As Short
        'numHex és el valor HEXADECIMAL que vull saber el seu valor DECIMAL
        Dim a As Short
        If numHex = "0" Then a = 0
        If numHex = "1" Then a = 1
        If numHex = "2" Then a = 2
        If numHex = "3" Then a = 3
        If numHex = "4" Then a = 4
        If numHex = "5" Then a = 5
        If numHex = "6" Then a = 6
        If numHex = "7" Then a = 7
        If numHex = "8" Then a = 8
        If numHex = "9" Then a = 9
        If numHex = "A" Then a = 10
        If numHex = "B" Then a = 11
        If numHex = "C" Then a = 12
        If numHex = "D" Then a = 13
        If numHex = "E" Then a = 14
        If numHex = "F" Then a = 15
        Return a
    End Function

    ''' <summary>
    ''' Writes the low eight bits of valor into the shared bit1…bit128 variables, dividing by two
    ''' with Int at each step. For example, 5 gives bit1=1, bit2=0, bit4=1, and the rest 0. Higher
    ''' bits are dropped.
    ''' </summary>
    Public Sub Dec2Bin(ByVal valor)
        bit1 = valor Mod 2
        valor = Int(valor / 2)
        bit2 = valor Mod 2
        valor = Int(valor / 2)
        bit4 = valor Mod 2
        valor = Int(valor / 2)
        bit8 = valor Mod 2
        valor = Int(valor / 2)
        bit16 = valor Mod 2
        valor = Int(valor / 2)
        bit32 = valor Mod 2
        valor = Int(valor / 2)
        bit64 = valor Mod 2
        valor = Int(valor / 2)
        bit128 = valor Mod 2
    End Sub


    '-------------------
    '****** OPEN *******
    '-------------------
    Public Sub GuardaConfig()
        ' The line order here is the layout of config.dgt: four settings, then 14 configuration
        ' folders, then 14 log folders, indexed 0–13 like deviceStr2deviceIdx. File number 1 must
        ' be free when this runs; openfile and savefileas only call it after any data file is
        ' closed.
        FileOpen(1, (pathConfig & "config.dgt"), OpenMode.Output)
        PrintLine(1, Idioma)                    'Idioma
        PrintLine(1, PortCom)
        PrintLine(1, vMFuncionament)           'Mode de funcionament
        PrintLine(1, vNDispRS485)              'Numdels dispositius 485

        Dim i As Integer
        For i = 0 To 13
            PrintLine(1, userConfigPath(i))
        Next

        For i = 0 To 13
            PrintLine(1, userLogPath(i))
        Next

        FileClose(1)

    End Sub
    ''' <summary>
    ''' Writes the active node's model and version, then Valors(1) to Valors(lng); Valors(0) is
    ''' never written. LoadConfiguracio reads the same order back. The result is False only when the
    ''' file cannot be opened; write errors are not caught here.
    ''' </summary>
    Public Function SaveConfiguracio(ByVal file As String, ByVal lng As Integer) As Boolean
        Try
            FileOpen(1, file, OpenMode.Output)
        Catch ex As Exception
            SaveConfiguracio = False
            Exit Function
        End Try
        PrintLine(1, Model(NodeActiu))
        PrintLine(1, Versio(NodeActiu))
        Dim i As Integer
        For i = 1 To lng
            PrintLine(1, Valors(i))
        Next
        FileClose(1)
        SaveConfiguracio = True
    End Function
    ''' <summary>
    ''' The first two fields go into NomModelT and NumVersioT. Valors is then reset and grown by one
    ''' slot per field, starting at index 1. A field that fails to read leaves its slot empty, but
    ''' the index still advances, so later values keep their positions. An empty file leaves Valors
    ''' unchanged and still returns True.
    ''' </summary>
    Public Function LoadConfiguracio(ByVal file As String) As Boolean
        Dim i As Integer
        Try
            FileOpen(1, file, OpenMode.Input)
        Catch ex As Exception
            MsgBox(Idiomes.msg(130) & Idiomes.msg(104))
            LoadConfiguracio = False
            Exit Function
        End Try
        If EOF(1) = False Then
            Input(1, NomModelT)
            Input(1, NumVersioT)
            i = 1
            ReDim Valors(0)
            Do While EOF(1) = False
                ReDim Preserve Valors(i)
                Try
                    Input(1, Valors(i))
                Catch ex As Exception
                End Try

                i = i + 1
            Loop
        End If
        FileClose(1)
        LoadConfiguracio = True
    End Function

    ''' <summary>
    ''' Gives the index into userConfigPath and userLogPath, from 0 to 13.
    ''' </summary>
    Public Function deviceStr2deviceIdx(ByVal str As String) As Integer
        Select Case str
            Case "SNI"
                deviceStr2deviceIdx = 0
            Case "SVC"
                deviceStr2deviceIdx = 3
            Case "SVI"
                deviceStr2deviceIdx = 4
            Case "SVA"
                deviceStr2deviceIdx = 1
            Case "SVH"
                deviceStr2deviceIdx = 2
            Case "SVO"
                deviceStr2deviceIdx = 5
            Case "SVP"
                deviceStr2deviceIdx = 6
            Case "SAA"
                deviceStr2deviceIdx = 7
            Case "SAB"
                deviceStr2deviceIdx = 8
            Case "SAC"
                deviceStr2deviceIdx = 9
            Case "SAD"
                deviceStr2deviceIdx = 10
            Case "SAJ"
                deviceStr2deviceIdx = 11
            Case "SHA"
                deviceStr2deviceIdx = 12
            Case "SHG"
                deviceStr2deviceIdx = 13
            ' Unknown codes set nothing, so the function returns the default 0, the same as "SNI".
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' With askFor, shows the open dialog in the device's remembered folder. Without it, deviceStr
    ''' is itself the path to load. The result is the loaded path, or Nothing if the dialog was
    ''' cancelled or the file could not be opened. A cancelled dialog gives an empty name, which
    ''' compares equal to Nothing.
    ''' </summary>
    Public Function openfile(ByVal deviceStr As String, Optional ByVal askFor As Boolean = True) As Object
        Dim r As String

        Dim deviceIdx As Integer = 0

        If askFor = True Then
            'joc de dades
            'cargamos el fichero de Datos
            deviceIdx = deviceStr2deviceIdx(deviceStr)
            fPrincipal.OpenFileDialog.InitialDirectory = userConfigPath(deviceIdx)
            fPrincipal.OpenFileDialog.FileName = Nothing
            fPrincipal.OpenFileDialog.ShowDialog()
            r = fPrincipal.OpenFileDialog.FileName()

            If r <> Nothing Then
                ' steps is the position of the last folder separator, so the folder keeps its trailing
                ' "\". For example, "C:\Cfg\a.dgt" gives "C:\Cfg\". Remembered folders are
                ' compared case-insensitively in that form.
                Dim steps As Integer = InStrRev(Replace(r, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar)
                ' When the chosen folder differs from the remembered one, the user may adopt it.
                ' The new folder is saved at once through GuardaConfig, before file number 1 is
                ' used for loading.
                If r.ToUpper.Substring(0, steps) <> userConfigPath(deviceIdx).ToUpper Then
                    Dim s As MsgBoxResult = MsgBox(r.Substring(0, steps) & vbCrLf & vbCrLf & Idiomes.msg(148) & vbCrLf & vbCrLf & deviceStr, MsgBoxStyle.YesNo)
                    If s = MsgBoxResult.Yes Then
                        userConfigPath(deviceIdx) = r.Substring(0, steps)
                        GuardaConfig()
                    End If
                End If
            End If
        Else
            r = deviceStr
        End If

        If r <> Nothing Then
            ' fromLoad is set before loading so shared state shows the values come from a file.
            fromLoad = True
            Dim carga As Boolean = LoadConfiguracio(r)
            If carga = False Then r = Nothing
        End If

        Return (r)
    End Function
    '-------------------
    '****** SAVE *******
    '-------------------
    Public Function recuperarFitxer(ByVal strNomEsclau As String, ByVal lbl As String) As String
        ' Loads through the dialog, then rejects the file if its model fails the type check
        ' against lbl (including the data-set part) or the version check. When a check rejects the
        ' file, Valors, NomModelT and NumVersioT already hold its contents.
        recuperarFitxer = openfile(strNomEsclau, True)
        If recuperarFitxer <> Nothing Then
            'control de versions
            If controlTipusFile(NomModelT, lbl, True) <> 0 Then Return (Nothing)
            If ctrlVersions(NomModelT, NumVersioT) <> 0 Then Return (Nothing)
            ' The form kind depends on fPresent of the active node: 1–3 open kind 2, 4–5 open kind
            ' 5. Any other value opens no form, but the path is still returned.
            If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or fPresent(NodeActiu) = 3 Then
                NouFormulari(2, NomModelT, NumVersioT, recuperarFitxer, True)
            ElseIf fPresent(NodeActiu) = 4 Or fPresent(NodeActiu) = 5 Then
                NouFormulari(5, NomModelT, NumVersioT, recuperarFitxer, True)
            End If
        End If
        Return (recuperarFitxer)
    End Function
    ''' <summary>
    ''' The number of values to write comes from extreuLongRAM for the active model and version.
    ''' With no name, or when the save fails, control falls through to savefileas.
    ''' </summary>
    Public Function savefile(ByVal fileStr As String) As String
        If fileStr <> Nothing Then
            Dim lng As Integer = extreuLongRAM(Model(NodeActiu), Versio(NodeActiu), False)
            Dim save As Boolean = SaveConfiguracio(fileStr, lng)
            If save = False Then fileStr = Nothing
        End If
        If fileStr = Nothing Then
            Return (savefileas())
        Else
            Return (fileStr)
        End If
    End Function

    ''' <summary>
    ''' The dialog starts in the folder remembered for the active node's device type.
    ''' </summary>
    Public Function savefileas() As String
        Dim deviceIdx As Integer

        deviceIdx = deviceStr2deviceIdx(TipusDevice(NodeActiu))

        ' fPrincipal.FileName is cleared before the dialog, so an earlier name cannot be taken as
        ' the new choice.
        fPrincipal.FileName = Nothing
        fPrincipal.SaveFileDialog.InitialDirectory = userConfigPath(deviceIdx)
        fPrincipal.SaveFileDialog.ShowDialog()
        Dim b As String
        If fPrincipal.FileName <> Nothing Then
            ' savefile and savefileas call each other: if writing the chosen file fails, savefile
            ' shows the dialog again, until a save succeeds or no name is chosen.
            b = savefile(fPrincipal.FileName)
            If b <> Nothing Then
                Dim r As String = fPrincipal.FileName
                Dim steps As Integer = InStrRev(Replace(r, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar)
                ' The same folder-adoption step as in openfile, done only after a save that
                ' succeeded.
                If r.ToUpper.Substring(0, steps) <> userConfigPath(deviceIdx).ToUpper Then
                    Dim s As MsgBoxResult = MsgBox(r.Substring(0, steps) & vbCrLf & vbCrLf & Idiomes.msg(148) & vbCrLf & vbCrLf & TipusDevice(NodeActiu), MsgBoxStyle.YesNo)
                    If s = MsgBoxResult.Yes Then
                        userConfigPath(deviceIdx) = r.Substring(0, steps)
                        GuardaConfig()
                    End If
                End If
            End If
        End If

        Return (fPrincipal.FileName)
    End Function
    '-------- CONTROL DE VERSIONS I TIPUS DE FITXERS  ---------'
    Public Function controlTipusFile(ByVal strOrg As String, ByVal strDest As String, ByVal ctrlGames As Boolean) As Integer
        'PRIMER: 3 primers caràcters Mateixos fixer DGT
        If strOrg.Substring(0, 3) = strDest.Substring(0, 3) Then
            'Segon: mirem el tipus de dispositiu
            If strOrg.Substring(6, 1) <> strDest.Substring(6, 1) Then
                ' The checks run in a fixed order, and the first failure shows a message with both
                ' strings. Results: 1 means the first three characters differ; 2 means the
                ' characters at index 6 differ and either one is 4 (3 against 5 passes, 3 against
                ' 4 fails); 5 means the characters at index 4 differ; 3 means the text from index
                ' 9 on differs, checked only with ctrlGames. 0 means all checks pass. CDbl runs
                ' only when the index-6 characters differ.
                If CDbl(strOrg.Substring(6, 1)) = 4 Or CDbl(strDest.Substring(6, 1)) = 4 Then
                    MsgBox(strOrg & " - " & strDest & vbCrLf & vbCrLf & Idiomes.msg(118))
                    Return (2)
                End If
            End If

            'Tercer: Distribució
            If strOrg.Substring(4, 1) <> strDest.Substring(4, 1) Then
                MsgBox(strOrg & " - " & strDest & vbCrLf & vbCrLf & Idiomes.msg(158))
                Return (5)
            End If
            If ctrlGames = True Then
                'Quart: Joc de Dades
                If strOrg.Substring(9) <> strDest.Substring(9) Then
                    ' Everything from index 9 to the end is compared, so both strings need at
                    ' least nine characters when ctrlGames is set.
                    MsgBox(strOrg & " - " & strDest & vbCrLf & vbCrLf & Idiomes.msg(139))
                    Return (3)
                End If
            End If

        Else
            MsgBox(strOrg & " - " & strDest & vbCrLf & vbCrLf & Idiomes.msg(117))
            Return (1)
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Repeated multiplication: 0 or a negative count gives 1, 2 gives 100. A count of 10 or more
    ''' exceeds the Integer range.
    ''' </summary>
    Public Function exp10(ByVal nzeros As Integer) As Integer
        Dim i As Integer
        exp10 = 1
        For i = 1 To nzeros
            exp10 = exp10 * 10
        Next
    End Function
    ''' <summary>
    ''' Returns True when the value is rejected. Messages gather in the shared strParcial, which is
    ''' reset here. They are then appended to StrDescrErrors, which is not reset here, so one caller
    ''' can collect errors from many fields.
    ''' </summary>
    Public Function controlNewDades(ByVal lbl As String, ByVal txtB As TextBox, ByVal strMin As String, ByVal strMax As String, ByVal ndec As Integer) As Boolean
        Dim error_dada As Boolean
        ' -> funcions, tenint en compte també decimals ( *exp10(nzeros)
        strParcial = ""

        Dim Negatiu, Plus As Boolean
        ' A leading sign is removed for the checks and put back at the end. The dot-to-comma
        ' change is not undone, so the box keeps the comma.
        If txtB.Text.Length > 0 AndAlso (txtB.Text.Substring(0, 1) = "-" Or txtB.Text.Substring(0, 1) = "+") Then
            Plus = True
            If txtB.Text.Substring(0, 1) = "-" Then Negatiu = True
            txtB.Text = txtB.Text.Substring(1)
        End If
        txtB.Text = txtB.Text.Replace(".", ",")
        'Control de coherència de les dades
        If IsNumeric(txtB.Text) = False Then
            ' Text that is not numeric skips the decimal and range checks.
            strParcial = strParcial & Idiomes.msg(113) & " (" & txtB.Text & ")" & vbCrLf
            error_dada = True
        Else
            If ndec = 0 Then
                ' With ndec 0, any comma is rejected.
                If InStrRev(txtB.Text, ",") <> 0 Then
                    strParcial = strParcial & Idiomes.msg(167) & Idiomes.msg(123) & "(" & txtB.Text & ")" & vbCrLf
                    error_dada = True
                End If
            Else
                ' With ndec above 0, exactly ndec digits must follow the last comma. For example,
                ' with ndec 2, "3,5" gives 3 − 2 = 1 and is rejected, while "3,50" gives 4 − 2 = 2
                ' and passes.
                If InStrRev(txtB.Text, ",") = 0 Then
                    '7 Número sense decimals
                    strParcial = strParcial & Idiomes.msg(168) & ndec & Idiomes.msg(123) & "(" & txtB.Text & ")" & vbCrLf
                    error_dada = True
                ElseIf (txtB.Text.Length - InStrRev(txtB.Text, ",")) <> ndec Then
                    '5 Número amb més/menys decimals
                    If ndec = 1 Then
                        strParcial = strParcial & Idiomes.msg(122) & ndec & Idiomes.msg(123).Substring(1, 7) & ". (" & txtB.Text & ")" & vbCrLf
                    Else
                        strParcial = strParcial & Idiomes.msg(122) & ndec & Idiomes.msg(123) & "(" & txtB.Text & ")" & vbCrLf
                    End If
                    error_dada = True
                End If
            End If
        End If

        ' Range checks run only on well-formed text, after both sides are scaled by exp10(ndec)
        ' and cut to whole numbers. For example, "3,50" against a maximum of "3,5" with ndec 2
        ' compares 350 with 350 and passes.
        If error_dada = False Then
            If IsNumeric(strMax) = False Then
                strParcial = strParcial & Idiomes.msg(113) & " (" & strMax & ")" & vbCrLf
                error_dada = True
            Else
                'COMPARACIÓ AMB EL MÀXIM
                If Int(CType(txtB.Text, Double) * exp10(ndec)) > Int(CType(strMax, Double) * exp10(ndec)) Then
                    strParcial = strParcial & txtB.Text & Idiomes.msg(112) & " (" & strMax & ")" & vbCrLf
                    error_dada = True
                End If
            End If
            If IsNumeric(strMin) = False Then
                strParcial = strParcial & Idiomes.msg(113) & " (" & strMin & ")" & vbCrLf
                error_dada = True
            Else
                'COMPARACIÓ AMB EL MÍNIM
                If Int(CType(txtB.Text, Double) * exp10(ndec)) < Int(CType(strMin, Double) * exp10(ndec)) Then
                    strParcial = strParcial & txtB.Text & Idiomes.msg(119) & " (" & strMin & ")" & vbCrLf
                    error_dada = True
                End If
            End If
        End If
        ' A header naming the field with lbl is added only when this field produced messages.
        If strParcial <> "" Then
            StrDescrErrors = StrDescrErrors & Idiomes.msg(143) & lbl & vbCrLf
            StrDescrErrors = StrDescrErrors & strParcial & vbCrLf
        End If

        If Plus = True Then
            If Negatiu = True Then
                txtB.Text = "-" & txtB.Text
            Else
                txtB.Text = "+" & txtB.Text
            End If
        End If

        ' The sign is already restored in the box, so on success it shows the sign as typed.
        Return (error_dada)
    End Function

End Module
