' Works out, for the active node, which range index a model code belongs to, which firmware and
' TROM limit levels a given version reaches, and whether writing a chosen firmware version needs
' the user's confirmation. Each routine branches on the first three characters of a model code,
' and some families also branch on the suffix from index 9 on. Shared per-node arrays indexed by
' NodeActiu hold the state: tDevice and nGama pick the row of each limit table,
' determinaVersionsLimit writes its results to nModVerTROM and nModVerFW, and ctrlVersions sets
' the upgrading or downgrading flag when the user confirms.
Partial Module General
#Region "Routines generals i talls"
    'Entrada: Model
    'Rutina que ens torna el nGama segons el device
    Friend Function getNGama(ByVal model As String) As Integer
        Dim sTmp, sTmp2, sTmp3, sTmp4 As String
        Dim ntmp1, ntmp2 As Integer

        ' The first three characters pick the family, so the model must have at least three
        ' characters. Families that look at a suffix read it from index 9 onward, so those models
        ' need at least nine characters. A prefix or suffix that is not listed leaves the Integer
        ' return value at its default of 0.
        sTmp = model.Substring(0, 3)
        Select Case sTmp
            Case "SNI"
                getNGama = 0
            Case "SVA"
                ' The suffix is assigned to an Integer and so is converted to a number, which
                ' makes the case labels match by value. For example, a suffix of "230" gives 3. A
                ' suffix that is not numeric makes the conversion throw.
                ntmp1 = model.Substring(9)
                Select Case ntmp1
                    Case "24"
                        getNGama = 0
                    Case "48"
                        getNGama = 1
                    Case "110"
                        getNGama = 2
                    Case "230"
                        getNGama = 3
                    Case "400"
                        getNGama = 4
                    Case "440"
                        getNGama = 5
                    Case "500"
                        getNGama = 6
                End Select
            Case "SVC"
                ' The suffix is uppercased before matching, so "48v" is taken as "48V" and gives
                ' 2.
                sTmp2 = model.Substring(9).ToUpper
                Select Case sTmp2
                    Case "12V"
                        getNGama = 0
                    Case "24V"
                        getNGama = 1
                    Case "48V"
                        getNGama = 2
                    Case "72V"
                        getNGama = 3
                    Case "125"
                        getNGama = 4
                End Select
            Case "SVO"
                ' This is the same numeric match as for SVA but on a different scale, where 110
                ' gives 0 and 690 gives 5.
                ntmp2 = model.Substring(9)
                Select Case ntmp2
                    Case "110"
                        getNGama = 0
                    Case "230"
                        getNGama = 1
                    Case "400"
                        getNGama = 2
                    Case "440"
                        getNGama = 3
                    Case "500"
                        getNGama = 4
                    Case "690"
                        getNGama = 5
                End Select
            Case "SVP"
                ' The suffix stays a string and is not uppercased, so only exact text such as
                ' "400" matches. That value gives 2.
                sTmp3 = model.Substring(9)
                Select Case sTmp3
                    Case "110"
                        getNGama = 0
                    Case "230"
                        getNGama = 1
                    Case "400"
                        getNGama = 2
                    Case "440"
                        getNGama = 3
                    Case "500"
                        getNGama = 4
                End Select
            Case "SVI"
                nGama(NodeActiu) = 0
            Case "SVH"
                nGama(NodeActiu) = 0
            Case "SAA"
                ' The suffix is uppercased, so "2mA" matches "2MA" and gives 0. The SAB table
                ' below maps the same suffixes to the same indices.
                sTmp4 = model.Substring(9).ToUpper
                Select Case sTmp4
                    Case "2MA"
                        getNGama = 0
                    Case "A02"
                        getNGama = 1
                    Case "A20"
                        getNGama = 2
                    Case "A25"
                        getNGama = 3
                    Case "1A"
                        getNGama = 4
                    Case "5A"
                        getNGama = 5
                    Case "10A"
                        getNGama = 6
                End Select
            Case "SAB"
                sTmp4 = model.Substring(9).ToUpper
                Select Case sTmp4
                    Case "2MA"
                        getNGama = 0
                    Case "A02"
                        getNGama = 1
                    Case "A20"
                        getNGama = 2
                    Case "A25"
                        getNGama = 3
                    Case "1A"
                        getNGama = 4
                    Case "5A"
                        getNGama = 5
                    Case "10A"
                        getNGama = 6
                End Select
            ' These families have a single range, so the index is always 0.
            Case "SAC"
                getNGama = 0
            Case "SAD"
                getNGama = 0
            Case "SAJ"
                getNGama = 0
            Case "SHA"
                getNGama = 0
            Case "SHG"
                getNGama = 0
        End Select

    End Function

    'Entrada: versio
    'Rutina que ens actualitza els indexos del vector de versions per saber a on apuntar
    '(ja que en dependra la versió del firmware que hagi de gravar)
    Friend Sub determinaVersionsLimit(ByVal versio As String)
        Dim sTmp As String
        Dim nind As Integer
        Dim vlimit As String(,,)

        'DETERMINAR NIVELL ACTUALITZACIÓ
        'Carregar limits segons els dispositius entesos per poder-los comparar
        sTmp = Model(NodeActiu).Substring(0, 3)
        ' The first switch picks, for each family, the highest TROM level to try and its limit
        ' table. A value of -1 means the family gets no TROM level. In that case vlimit stays
        ' unassigned, which does no harm because the search below is skipped.
        Select Case sTmp
            Case "SNI"
                nind = 2
                vlimit = vLimitTROM_SNI
            Case "SVA"
                nind = -1
            Case "SVC"
                nind = -1
            Case "SVO"
                nind = -1
            Case "SVP"
                nind = -1
            Case "SVH"
                nind = -1
            Case "SVI"
                nind = -1
            Case "SAA"
                nind = 2
                vlimit = vLimitTROM_SAA
            Case "SAB"
                nind = -1
            Case "SAC"
                nind = -1
            Case "SAD"
                nind = 5
                vlimit = vLimitTROM_SAD
            Case "SAJ"
                nind = 3        'amb la nova trom ja no pot ser 5='can not program' per part de l'stm
                vlimit = vLimitTROM_SAJ
            Case "SHA"
                nind = -1
            Case "SHG"
                nind = -1
        End Select
        'seguim buscant si cal perquè en realitat només hem buscat el NIVELL, no la versió exacta a programar
        nModVerTROM(NodeActiu) = nind

        ' Starting at the chosen level, each pass compares the version with that level's limit and
        ' stops at the first limit the version reaches. For example, with a start of 2 and limits
        ' "150" at level 2 and "120" at level 1, a version "130..." fails level 2 and stops at
        ' level 1.
        If nind >= 0 Then
            Do While nModVerTROM(NodeActiu) >= 0
                sTmp = vlimit(tDevice(NodeActiu), nGama(NodeActiu), nModVerTROM(NodeActiu))
                ' All comparisons are ordinal string comparisons, so they order numbers correctly
                ' only when both have the same number of digits: "099" sorts below "100", but "99"
                ' sorts above it. A limit of any length other than 3 or 6, including an empty
                ' limit, never stops the search. The version needs at least three characters, and
                ' six when a six-character limit has the same first three.
                Select Case Len(sTmp)
                    Case 3
                        If versio.Substring(0, 3) >= sTmp Then
                            Exit Do
                        End If
                    ' For a six-character limit the first three characters decide. The next three
                    ' count only when the first three are equal, and a lower first part steps down
                    ' a level.
                    Case 6
                        If versio.Substring(0, 3) > sTmp.Substring(0, 3) Then
                            Exit Do
                        ElseIf versio.Substring(0, 3) = sTmp.Substring(0, 3) Then
                            If versio.Substring(3, 3) >= sTmp.Substring(3, 3) Then
                                Exit Do
                            End If
                        End If
                End Select
                ' If no level is reached, the index ends at -1.
                nModVerTROM(NodeActiu) -= 1
            Loop
        End If

        'DETERMINAR NIVELL FW actual segons el codiprod triat
        'Carregar limits segons els dispositius entesos per poder-los comparar
        sTmp = Model(NodeActiu).Substring(0, 3)
        ' The prefix has to be taken again because the first loop overwrote sTmp with limit
        ' strings. This switch picks the firmware limit tables, whose start levels differ from the
        ' TROM ones: SAD starts at 1, and several families use -1 and skip the search.
        Select Case sTmp
            Case "SNI"
                nind = 0
                vlimit = vLimitFW_SNI
            Case "SVA"
                nind = 0
                vlimit = vLimitFW_SVA
            Case "SVC"
                nind = -1
                vlimit = vLimitFW_SVC
            Case "SVO"
                nind = 0
                vlimit = vLimitFW_SVO
            Case "SVP"
                nind = 0
                vlimit = vLimitFW_SVP
            Case "SVH"
                nind = -1
                vlimit = vLimitFW_SVH
            Case "SVI"
                nind = -1
                vlimit = vLimitFW_SVI
            Case "SAA"
                nind = 0
                vlimit = vLimitFW_SAA
            Case "SAB"
                nind = 0
                vlimit = vLimitFW_SAB
            Case "SAC"
                nind = -1
                vlimit = vLimitFW_SAC
            Case "SAD"
                nind = 1
                vlimit = vLimitFW_SAD
            Case "SAJ"
                nind = 0
                vlimit = vLimitFW_SAJ         'l'open variable ja no pot ser programada
            Case "SHA"
                nind = -1
                vlimit = vLimitFW_SHA
            Case "SHG"
                nind = -1
                vlimit = vLimitFW_SHG
        End Select
        'seguim buscant si cal perquè en realitat només hem buscat el NIVELL, no la versió exacta a programar
        nModVerFW(NodeActiu) = nind

        ' This is the same downward search as above, with the same rules for three- and
        ' six-character limits, and the result goes to nModVerFW.
        If nind >= 0 Then
            Do While nModVerFW(NodeActiu) >= 0
                sTmp = vlimit(tDevice(NodeActiu), nGama(NodeActiu), nModVerFW(NodeActiu))
                Select Case Len(sTmp)
                    Case 3
                        If versio.Substring(0, 3) >= sTmp Then
                            Exit Do
                        End If
                    Case 6
                        If versio.Substring(0, 3) > sTmp.Substring(0, 3) Then
                            Exit Do
                        ElseIf versio.Substring(0, 3) = sTmp.Substring(0, 3) Then
                            If versio.Substring(3, 3) >= sTmp.Substring(3, 3) Then
                                Exit Do
                            End If
                        End If
                End Select
                nModVerFW(NodeActiu) -= 1
            Loop
        End If
    End Sub
    'Rutina que ens controla que la versió seleccionada a gravar sigui gravable segons el valor llegit del device
    'Retorn ctrlVersions:
    ' 0 retorna si és gravable
    ' 4 retorna si no és gravable
    ' Entrada: PAS (mTmp) i VERSIO (VTmp)
    Friend Function ctrlVersions(ByVal mTmp As String, ByVal vTmp As String) As Integer
        Dim vDwngrad(), vUPgrad() As String
        Dim quinNGama As Integer
        ' resp starts as No, so a Yes/No box not answered Yes ends with a return of 4.
        Dim resp As MsgBoxResult = MsgBoxResult.No
        Dim vLimitFW1 As String(,,)
        Dim esUpgrad As Boolean
        Dim sTmp As String
        Dim versioFW As String

        'Comprovar que el que volem gravar i el que tenim al device no és igual. Si és igual sortim.
        Select Case fPresent(NodeActiu)
            Case 1, 2, 3
                versioFW = Trim(versioDevice(NodeActiu))
            Case Else
                versioFW = Trim(Versio(NodeActiu))
        End Select

        'Verificació bàsica
        If Trim(vTmp) = versioFW Then
            ' Writing the version already present is accepted straight away, with no prompt and no
            ' flag set.
            Return 0
        End If

        'Verificació específica segons la gama d'eines
        sTmp = mTmp.Substring(0, 3)
        ' Each family picks its limit table and the texts for the two prompts. ReDim Preserve on
        ' an array that has not been allocated creates a one-element array, so index 0 is valid
        ' afterwards. SNI leaves that element Nothing, which the & operator treats as empty text.
        Select Case sTmp
            Case "SNI"
                vLimitFW1 = vLimitFW_SNI
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                ReDim Preserve vUPgrad(0)
            Case "SAA"
                vLimitFW1 = vLimitFW_SAA
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(165) & msg(164)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(166) & msg(164)
            Case "SAB"
                vLimitFW1 = vLimitFW_SAB
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(159) & msg(165) & msg(164)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(160) & msg(166) & msg(164)
            Case "SAC"
                vLimitFW1 = vLimitFW_SAC
                quinNGama = -1
            Case "SAD"
                vLimitFW1 = vLimitFW_SAD
                quinNGama = 1
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(165) & msg(164)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(166) & msg(164)
            Case "SAJ"
                vLimitFW1 = vLimitFW_SAJ
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(161)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(162)
            Case "SVA"
                vLimitFW1 = vLimitFW_SVA
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(147)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(163)
            Case "SVC"
                vLimitFW1 = vLimitFW_SVC
                quinNGama = -1
            Case "SVO"
                vLimitFW1 = vLimitFW_SVO
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(147)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(163)
            Case "SVP"
                vLimitFW1 = vLimitFW_SVP
                quinNGama = 0
                ReDim Preserve vDwngrad(0)
                vDwngrad(0) = msg(147)
                ReDim Preserve vUPgrad(0)
                vUPgrad(0) = msg(163)
            Case "SVI"
                vLimitFW1 = vLimitFW_SVI
                quinNGama = -1
            Case "SVH"
                vLimitFW1 = vLimitFW_SVH
                quinNGama = -1
            Case "SHA"
                vLimitFW1 = vLimitFW_SHA
                quinNGama = -1
            Case "SHG"
                vLimitFW1 = vLimitFW_SHG
                quinNGama = -1
        End Select
        ' Only the sign of quinNGama matters. Families set to -1 are accepted with no further
        ' check.
        If quinNGama < 0 Then Return 0

        ' The whole trimmed version strings are compared as text, and only the level-0 limit of
        ' the active node's row is consulted.
        If Trim(vTmp) >= versioFW Then
            'ES UPGRADE
            If versioFW < vLimitFW1(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                If Trim(vTmp) >= vLimitFW1(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    resp = MsgBox(vTmp & " - " & versioFW & vbCrLf & vbCrLf & msg(140) & vDwngrad(0), MsgBoxStyle.YesNo)
                    esUpgrad = True
                Else
                    resp = MsgBox(vTmp & " - " & versioFW & vbCrLf & vbCrLf & msg(140) & msg(146), MsgBoxStyle.OkOnly)
                    Return 0
                End If
            Else
                Return 0
            End If
        Else
            'ES DOWNGRADE DE VERDAD
            If versioFW < vLimitFW1(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                resp = MsgBox(vTmp & " - " & versioFW & vbCrLf & vbCrLf & msg(140) & msg(146), MsgBoxStyle.OkOnly)
                Return 0
            End If
            resp = MsgBox(vTmp & " - " & versioFW & vbCrLf & vbCrLf & msg(140) & vUPgrad(0), MsgBoxStyle.YesNo)
            esUpgrad = False
        End If
        ' This function only ever sets the flags to True and never resets them. Any answer other
        ' than Yes returns 4 and leaves both flags untouched.
        If resp = MsgBoxResult.Yes Then
            ' Exactly one of the two flags gets set on Yes.
            If esUpgrad = True Then
                upgrading(NodeActiu) = True
            Else
                downgrading(NodeActiu) = True
            End If
            Return 0
        Else
            Return 4
        End If
    End Function
#End Region
End Module
