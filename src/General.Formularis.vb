' Checks numeric text-box entries against a decimal count and min/max bounds, and appends any
' messages to the shared StrDescrErrors text under a heading. Keeps an ordered sequence of visited
' screens in fSeqForms and fSeqTreeNode, indexed by fSeqInd, where a negative fSeqInd means it is
' empty. Each add or remove is followed by checkOrdreFormulari, which merges neighbouring
' duplicates. Also fills paired combo boxes, enables or disables the controls tied to them, turns
' two bytes into displayed values, and on a tab change may start the polling timer, with
' idxTabPage kept so a refused tab change can be undone.
Option Strict Off
Option Explicit On

Partial Module General

    '----------------------------------
    'Valida manualment els paràmetres d'una caixa de text.
    'Si hi ha error el carreguem en la variable StrDescrErrors.
    'Retorna si hi ha cap error.
    'Format esdevindrà: "Concepte:\r\nMotiu", retornarà true si la DATA no és correcta.
    Public Function controlNewDadesCI(ByVal lbl As String, ByVal txtB As Windows.Forms.TextBox, ByVal strMin As String, ByVal strMax As String, ByVal ndec As Integer, Optional ByVal negativeValueAllowed As Boolean = False) As Boolean
        ' BoolSign records that a leading sign was stripped. PosSign is True when that sign was
        ' "-". SignError becomes the return value.
        Dim BoolSign As Boolean
        Dim PosSign As Boolean
        Dim SignError As Boolean

        'Activat a la versió multilenguatge
        strParcial = ""
        '
        If negativeValueAllowed = True Then
            ' The sign is removed so that IsNumeric and the decimal count see only the unsigned
            ' number, and it is put back at the end. Because of this the min/max checks compare
            ' the unsigned value.
            If txtB.Text.Length > 0 AndAlso (txtB.Text.Substring(0, 1) = "-" Or txtB.Text.Substring(0, 1) = "+") Then
                BoolSign = True
                If txtB.Text.Substring(0, 1) = "-" Then PosSign = True
                txtB.Text = txtB.Text.Substring(1)
            End If
        End If

        'Desacoplat dels que cal configuració regional
        txtB.Text = txtB.Text.Replace(".", ",")
        'Control de data
        If Not IsNumeric(txtB.Text) Then
            ' By this point any "." has already been turned into ",". Text that is not numeric
            ' skips the decimal and bound checks because SignError is set.
            strParcial = strParcial & (msg(113) + " (" + txtB.Text + ")" + vbCrLf)
            SignError = True
        ElseIf ndec = 0 Then
            ' With ndec = 0, any comma means decimals were typed, so the entry is rejected.
            If InStrRev(txtB.Text, ",") <> 0 Then
                strParcial = strParcial & (msg(167) + msg(123) + "(" + txtB.Text + ")" + vbCrLf)
                SignError = True
            End If
        Else
            ' With ndec > 0, a comma must exist and exactly ndec characters must follow the last
            ' one. For example, "12,5" gives length 4 and last comma at position 3, so 1 decimal;
            ' with ndec = 2 that is an error.
            If InStrRev(txtB.Text, ",") = 0 Then
                strParcial = strParcial & (msg(168) + CStr(ndec) + msg(123) + "(" + txtB.Text + ")" + vbCrLf)
                SignError = True
            ElseIf txtB.Text.Length - InStrRev(txtB.Text, ",") <> ndec Then
                If ndec = 1 Then
                    ' When ndec = 1, only the seven characters of msg(123) that start at its
                    ' second character are used, followed by ". ".
                    strParcial = strParcial & (msg(122) + CStr(ndec) + msg(123).Substring(1, 7) + ". (" + txtB.Text + ")" + vbCrLf)
                Else
                    strParcial = strParcial & (msg(122) + CStr(ndec) + msg(123) + "(" + txtB.Text + ")" + vbCrLf)
                End If
                SignError = True
            End If
        End If

        ' Bounds are checked only once the format has passed. The max and min checks both run, so
        ' both messages can be added.
        If Not SignError Then

            If Not IsNumeric(strMax) Then
                strParcial = strParcial & (msg(113) + " (" + strMax + ")" + vbCrLf)  'format incorrecte
                SignError = True
            ElseIf Int(CDbl(txtB.Text) * exp10(ndec)) > Int(CDbl(strMax) * exp10(ndec)) Then
                strParcial = strParcial & (txtB.Text + msg(112) + " (" + strMax + ")" + vbCrLf)
                SignError = True
            End If

            If Not IsNumeric(strMin) Then
                strParcial = strParcial & (msg(113) + " (" + strMin + ")" + vbCrLf)  'format incorrecte
                SignError = True
            ElseIf Int(CDbl(txtB.Text) * exp10(ndec)) < Int(CDbl(strMin) * exp10(ndec)) Then
                strParcial = strParcial & (txtB.Text + msg(119) + " (" + strMin + ")" + vbCrLf)
                SignError = True
            End If
        End If

        ' strParcial is reset at the start of each call, so only this field's messages are added,
        ' under msg(143) plus the label and followed by a blank line.
        If strParcial <> "" Then
            StrDescrErrors = StrDescrErrors + msg(143) + lbl + vbCrLf
            StrDescrErrors = StrDescrErrors + strParcial + vbCrLf
        End If

        ' The result is set before the sign is restored. The sign is restored whether or not there
        ' was an error.
        controlNewDadesCI = SignError

        If BoolSign = True Then
            If PosSign = True Then
                txtB.Text = "-" & txtB.Text
            Else
                txtB.Text = "+" & txtB.Text
            End If
        End If

    End Function

    '----------------------------------
    ' Visualització de les formes carregades
    Public Sub showSeqForms(ByVal iniciaSeqForms As Boolean)

        Dim k As Integer
        ' Writes fSeqInd, the 1-based sequence entries and NodeActiu+1 into the test boxes. When
        ' iniciaSeqForms is False, a "|" and the list are appended, so output from successive
        ' calls builds up.
        fPrincipal.TB_Test1.Text = CStr(fSeqInd)
        If iniciaSeqForms = True Then
            fPrincipal.TB_Test2.Text = ""
        Else
            fPrincipal.TB_Test2.Text += "|"
        End If
        For k = 0 To fSeqInd
            fPrincipal.TB_Test2.Text += CStr(fSeqForms(k) + 1) + ","
        Next
        fPrincipal.TB_Test3.Text = CStr(NodeActiu + 1)

    End Sub

    '----------------------------------
    'Afegeix a la seqüència de pantalles el nodeSel, sense que hi hagi repeticions.
    Public Sub addFormulari()
        ' The first add from the empty state (-1) moves to index 0 without ReDim, so slot 0 must
        ' already exist. A node equal to the last entry is not added again, but the duplicate
        ' check still runs.
        If fSeqInd < 0 Then
            fSeqInd = fSeqInd + 1
        ElseIf fSeqForms(fSeqInd) <> NodeActiu Then
            fSeqInd = fSeqInd + 1
            ReDim Preserve fSeqForms(fSeqInd)
            ReDim Preserve fSeqTreeNode(fSeqInd)
        Else
            GoTo fi
        End If
        fSeqForms(fSeqInd) = NodeActiu
fi: checkOrdreFormulari()
    End Sub


    '----------------------------------
    'Elimina de la seqüència de pantalles el nodeSel.
    Public Sub remFormulari()

        Dim k As Integer

        ' Walking backwards removes each occurrence of NodeActiu by shifting later entries down
        ' one place. fSeqInd never goes below 0, so a lone matching entry at index 0 stays in
        ' place.
        For k = fSeqInd To 0 Step -1
            If fSeqForms(k) = NodeActiu Then
                For j As Integer = k To fSeqInd - 1
                    fSeqForms(j) = fSeqForms(j + 1)
                    fSeqTreeNode(j) = fSeqTreeNode(j + 1)
                Next
                If fSeqInd <> 0 Then fSeqInd = fSeqInd - 1
                ReDim Preserve fSeqForms(fSeqInd)
                ReDim Preserve fSeqTreeNode(fSeqInd)
            End If
        Next
        ' A removal can leave two equal entries side by side; they are merged here.
        checkOrdreFormulari()

        ' The new last entry becomes the active node and tree node. The Else branch is reached
        ' only if the sequence was already empty before the call.
        If fSeqInd >= 0 Then
            NodeActiu = fSeqForms(fSeqInd)
            treeNodeActiu = fSeqTreeNode(fSeqInd)
            CtrlIconesConexio(NodeActiu, False)
        Else
            NodeActiu = 0
        End If
    End Sub

    '----------------------------------
    Public Sub checkOrdreFormulari()
        Dim k As Integer, j As Integer

        ' Starts at 0, so entries 0 and 1 are compared too.
        k = 0
        ' For example, [4,7,7,2] with fSeqInd = 3 matches at k = 1, shifts to [4,7,2,2], then
        ' fSeqInd = 2 and the ReDim gives [4,7,2]. Since k still advances after a merge, a run of
        ' three equal entries is reduced only to two.
        Do While k < fSeqInd
            If fSeqForms(k) = fSeqForms(k + 1) Then

                For j = k To fSeqInd - 1
                    fSeqForms(j) = fSeqForms(j + 1)
                    fSeqTreeNode(j) = fSeqTreeNode(j + 1)
                Next

                'Com que està ordenada, només hi pot haver un ressort.
                If fSeqInd <> 0 Then fSeqInd = fSeqInd - 1
                ReDim Preserve fSeqForms(fSeqInd)
                ReDim Preserve fSeqTreeNode(fSeqInd)
            End If
            k = k + 1
        Loop

    End Sub

    '-----------------------------------
    Public Sub TextesCaixesTempoRi(ByVal CBMDetRi As Windows.Forms.ComboBox, ByVal CBMRepRi As Windows.Forms.ComboBox, ByVal vDetRepRi As Boolean, ByVal vDetRetRi As Boolean, ByVal vRepRetRi As Boolean)
        'Detecció de dígits repetits
        '------------------------------
        'Reposició repetida
        '------------------------------


        CBMDetRi.Items.Clear()
        CBMRepRi.Items.Clear()

        ' Both combos start with txt(23) at index 0. Index 1 is txt(24) or txt(22), depending on
        ' vDetRepRi.
        CBMDetRi.Items.Add(txt(23))
        CBMRepRi.Items.Add(txt(23))
        '
        If vDetRepRi = True Then
            CBMDetRi.Items.Add(txt(24))
            CBMRepRi.Items.Add(txt(24))
        Else
            CBMDetRi.Items.Add(txt(22))
            CBMRepRi.Items.Add(txt(22))
        End If

        ' The flag True shows index 0 and False shows index 1. This matches AnalisiCaixes*, where
        ' SelectedIndex 0 sets the flag True. Text is set rather than SelectedIndex.
        If vDetRetRi = True Then
            CBMDetRi.Text = CBMDetRi.Items(0)
        Else
            CBMDetRi.Text = CBMDetRi.Items(1)
        End If

        If vRepRetRi = True Then
            CBMRepRi.Text = CBMRepRi.Items(0)
        Else
            CBMRepRi.Text = CBMRepRi.Items(1)
        End If

    End Sub

    '----------------------------------
    ' Funció d'anàlisi de TDetRi
    Public Sub AnalisiCaixesTDetRi(ByRef vDetRetRi As Boolean, ByVal CBGDetRi As Windows.Forms.ComboBox, ByVal CBMDetRi As Windows.Forms.ComboBox, ByVal txtTDetRi As Windows.Forms.TextBox)


        ' Index 0 enables the controls and sets the flag; index 1 disables them and clears it. Any
        ' other index, such as -1 with nothing selected, leaves both the controls and the flag
        ' unchanged.
        Select Case CBMDetRi.SelectedIndex
            Case 0          'Caixa activada
                CBGDetRi.Enabled = True
                txtTDetRi.Enabled = True
                vDetRetRi = True
            Case 1          'Caixa desactivada
                CBGDetRi.Enabled = False
                txtTDetRi.Enabled = False
                vDetRetRi = False
        End Select
    End Sub


    '----------------------------------
    ' Funció d'anàlisi de TRepRi
    Public Sub AnalisiCaixesTRepRi(ByRef vRepRetRi As Boolean, ByVal CBGRepRi As Windows.Forms.ComboBox, ByVal CBMRepRi As Windows.Forms.ComboBox, ByVal txtTRepRi As Windows.Forms.TextBox)
        ' Same mapping as AnalisiCaixesTDetRi, applied to the repetition controls.
        Select Case CBMRepRi.SelectedIndex
            Case 0          'Caixa activada
                CBGRepRi.Enabled = True
                txtTRepRi.Enabled = True
                vRepRetRi = True
            Case 1          'Caixa desactivada
                CBGRepRi.Enabled = False
                txtTRepRi.Enabled = False
                vRepRetRi = False
        End Select
    End Sub

    '----------------------------------
    ' Determinació del precissió del valor del TDetRi
    Public Sub AnalisiPrecissioCaixesTDetRi(ByRef str As String, ByVal b1 As Byte, ByVal b2 As Byte, ByVal CBGDetRi As Windows.Forms.ComboBox, ByVal txtTDetRi As Windows.Forms.TextBox)
        ' Two decimals by default, one when the third entry of the group combo is selected. The
        ' combined byte string is returned through str, and the text box shows it converted with
        ' the fixed 8192 and 16384.0 arguments.
        Dim ndec As Integer = 2
        If CBGDetRi.SelectedIndex = 2 Then ndec = 1

        str = AgrupaHexValues(b2, b1)
        txtTDetRi.Text = AdaptaValorsVisualitzacio(str, 8192, 16384.0, ndec)

    End Sub

    '----------------------------------
    ' Determinació del precissió del valor del TRepRi
    Public Sub AnalisiPrecissioCaixesTRepRi(ByRef str As String, ByVal b1 As Byte, ByVal b2 As Byte, ByVal CBGRepRi As Windows.Forms.ComboBox, ByVal txtTRepRi As Windows.Forms.TextBox)
        ' Same conversion as AnalisiPrecissioCaixesTDetRi, for the repetition value.
        Dim ndec As Integer = 2

        If CBGRepRi.SelectedIndex = 2 Then ndec = 1
        str = AgrupaHexValues(b2, b1)
        txtTRepRi.Text = AdaptaValorsVisualitzacio(str, 8192, 16384.0, ndec)
    End Sub

    '----------------------------------
    ' Determinació del precissió del valor del TARi
    Public Sub AnalisiPrecissioCaixesTARi(ByRef str As String, ByVal b1 As Byte, ByVal b2 As Byte, ByVal CBGARi As Windows.Forms.ComboBox, ByVal txtTARi As Windows.Forms.TextBox)
        ' Same conversion as AnalisiPrecissioCaixesTDetRi, for the TARi value.
        Dim ndec As Integer = 2

        If CBGARi.SelectedIndex = 2 Then ndec = 1

        str = AgrupaHexValues(b2, b1)
        txtTARi.Text = AdaptaValorsVisualitzacio(str, 8192, 16384.0, ndec)
    End Sub

    '-----------------------------------------------------------
    Public Sub tabControlChanges(ByVal tabControl As Windows.Forms.TabControl)
        ' Mono hides the page it leaves only between two real indexes, not after SelectedIndex -1.
        For Each pagina As Control In tabControl.TabPages
            ' Only the selected page is left visible.
            pagina.Visible = pagina Is tabControl.SelectedTab
        Next
        ' Activem el mòdul de pooling si aquest està seleccionat.
        If modePooling = False Then
            ' Polling starts only when not already polling, the "TPLog" tab is chosen, and
            ' fPresent of the active node is 1, 2, 3 or 6.
            If tabControl.SelectedTab.Name = "TPLog" Then
                If fPresent(NodeActiu) = 1 Or fPresent(NodeActiu) = 2 Or _
                    fPresent(NodeActiu) = 3 Or fPresent(NodeActiu) = 6 Then
                    ' In edit mode the warning is shown unless it was suppressed earlier, and the
                    ' tab goes back to idxTabPage. Exit Sub skips updating idxTabPage, so the
                    ' earlier index is kept.
                    If modeEdicio = True Then
                        If avisPoolingWhileEditing = False Then
                            fAvis = New AvisIncompatibilitat
                            fAvis.LblAvis.Text = msg(155)
                            fAvis.ShowDialog()
                            avisPoolingWhileEditing = fAvis.noMoreAvisos
                        End If
                        tabControl.SelectedIndex = idxTabPage
                        Exit Sub
                    End If
                    ' Logging is configured and both repeat flags are cleared before the timer
                    ' starts.
                    selConfiguracioLogging(True)
                    peticioRepetirTrama = False
                    repetirTrama = False
                    ' Iniciem el temporitzador de pooling.
                    fPrincipal.TmrPool.Start()
                End If
            End If
        End If

        ' Stores the last accepted tab so that a refused switch can return to it.
        idxTabPage = tabControl.SelectedIndex
    End Sub

    ''' <summary>
    ''' Disables the three top menus on fPrincipal; nothing here turns them back on.
    ''' </summary>
    Public Sub deshabilitaMenuLocal()
        fPrincipal.mnuFitxer.Enabled = False
        fPrincipal.MnuEdit.Enabled = False
        fPrincipal.MnuComm.Enabled = False
    End Sub

End Module
