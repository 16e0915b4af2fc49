' Opens a device configuration window in one of the numbered device slots and registers it in the
' tree view. NouDispositiu checks that a slot is free, then turns the chosen device family and the
' mode or the FormNewOpen dialog result into a model name and file path. It checks that result
' with controlTipusFile, sets NodeActiu and calls NouFormulari with origen 4. NouFormulari fills
' the per-slot arrays indexed by NodeActiu, creates or reuses the form for the model's
' three-letter prefix and passes it the file name. It then adds or updates the tree node and
' refreshes the toolbar and menus. NodeActiu must point at the target slot before NouFormulari
' runs, because every array write and form lookup there uses it.
Partial Module General
#Region "Nou, obrir i tancar formularis"
    ''' <summary>
    ''' Sets up slot NodeActiu for model mdl and version ver. origen 1 and 4 create a new form,
    ''' while 2, 3 and 5 reuse the form already stored in the slot and differ only in how the tree
    ''' node is handled. mdl needs at least nine characters, or the Gama substring throws, and a CAL
    ''' model needs at least six.
    ''' </summary>
    Public Sub NouFormulari(ByVal origen As Byte, ByVal mdl As String, ByVal ver As String, _
                            ByVal filestr As String, ByVal salvat As Boolean)
        ' Holds the length of the file name part of filestr and is only used when origen is 4.
        Dim ModelTbitFixos As Integer
        ''Fix per obrir els formularis des de l'estructura de carpetes sense necessitat d'entrar contrasenya
        ''Vc02 03Feb2010
        Dim forcaQuartNode As Boolean = False

        Model(NodeActiu) = mdl

        ' NumReles takes the single character at index 4 and Gama takes everything from index 9
        ' on. For "SAA93A800SAA", NumReles gets "3" and Gama gets "SAA".
        NumReles(NodeActiu) = Model(NodeActiu).Substring(4, 1)
        Gama(NodeActiu) = Model(NodeActiu).Substring(9) 'Contempla també les SN

        Versio(NodeActiu) = ver

        'Ha de quedar després de actualitzar 'Gama(NodeActiu)'
        If mdl.Substring(0, 2) = "SA" Then
            ' Only models starting with "SA" refresh esGama; for any other model the slot keeps
            ' whatever esGama held before.
            esGama(NodeActiu) = selectGama(Model(NodeActiu))
        End If

        ''Recuperar equip des de fitxer
        If origen = 4 Then
            forcaQuartNode = True 'nou formulari des de la carrega d'un fitxer..no s'obra el port
            'si es tracta d'una nova congiguracio rebuda per via comunicacio, no s'obrira l'ultim port sino que se 
            'redirecciona al frmComms l'ordre d'obrir el ultim port per evitar que la propietat siga es MsCom1.portopen
        ElseIf origen = 1 Then
            ' Only origen 1 copies the version into versioDevice.
            versioDevice(NodeActiu) = ver
            forcaQuartNode = True
        End If
        ' The origen value itself is stored as the slot's presence marker. NouDispositiu treats 0
        ' as a free slot, so origen must be non-zero for the slot to count as taken.
        fPresent(NodeActiu) = origen
        fActiu(NodeActiu) = True
        fSalvat(NodeActiu) = salvat
        QuartIdioma(NodeActiu) = selectQuartIdioma()
        es420(NodeActiu) = select420Mode()
        tDevice(NodeActiu) = getTDevice(Model(NodeActiu))
        nGama(NodeActiu) = getNGama(Model(NodeActiu))

        ' Runs after Versio has been stored for the slot.
        determinaVersionsLimit(Versio(NodeActiu))

        Dim strGama As String

        ' Needs at least three characters. A prefix not listed opens no form, but it still goes
        ' through addFormulari and the tree update below.
        Select Case mdl.Substring(0, 3)

            Case "SAA" ''Tocats
                ' For origen 1 and 4, a fresh form replaces the slot's form and TipusDevice is
                ' set. For any other origen, the form already stored in the slot is used and must
                ' not be Nothing.
                If origen = 4 Or origen = 1 Then
                    fSAA(NodeActiu) = New SAA
                    TipusDevice(NodeActiu) = "SAA"
                    fSAA(NodeActiu).MdiParent = fPrincipal
                    fSAA(NodeActiu).WindowState = FormWindowState.Maximized
                    fSAA(NodeActiu).Show()
                End If
                ' Writes the file name into the form and reads it back, so filestr carries the
                ' form's own value into the tree naming below. Every family below repeats this
                ' sequence.
                fSAA(NodeActiu).FileName = filestr
                filestr = fSAA(NodeActiu).FileName
                fSAA(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SAB" ''Efectes
                If origen = 4 Or origen = 1 Then
                    fSAB(NodeActiu) = New SAB
                    TipusDevice(NodeActiu) = "SAB"
                    fSAB(NodeActiu).MdiParent = fPrincipal
                    fSAB(NodeActiu).WindowState = FormWindowState.Maximized
                    fSAB(NodeActiu).Show()
                End If
                fSAB(NodeActiu).FileName = filestr
                filestr = fSAB(NodeActiu).FileName
                fSAB(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SAC" ''Gotes
                If origen = 4 Or origen = 1 Then
                    fSAC(NodeActiu) = New SAC
                    TipusDevice(NodeActiu) = "SAC"
                    fSAC(NodeActiu).MdiParent = fPrincipal
                    fSAC(NodeActiu).WindowState = FormWindowState.Maximized
                    fSAC(NodeActiu).Show()
                End If
                fSAC(NodeActiu).FileName = filestr
                filestr = fSAC(NodeActiu).FileName
                fSAC(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SAD" ''Frutesa
                If origen = 4 Or origen = 1 Then
                    fSAD(NodeActiu) = New SAD
                    TipusDevice(NodeActiu) = "SAD"
                    fSAD(NodeActiu).MdiParent = fPrincipal
                    fSAD(NodeActiu).WindowState = FormWindowState.Maximized
                    fSAD(NodeActiu).Show()
                End If
                fSAD(NodeActiu).FileName = filestr
                filestr = fSAD(NodeActiu).FileName
                fSAD(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SAJ" ''Sunsett/Sorollets
                If origen = 4 Or origen = 1 Then
                    fSAJ(NodeActiu) = New SAJ
                    TipusDevice(NodeActiu) = "SAJ"
                    fSAJ(NodeActiu).MdiParent = fPrincipal
                    fSAJ(NodeActiu).WindowState = FormWindowState.Maximized
                    fSAJ(NodeActiu).Show()
                End If
                fSAJ(NodeActiu).FileName = filestr
                filestr = fSAJ(NodeActiu).FileName
                fSAJ(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SNI"
                If origen = 4 Or origen = 1 Then
                    fSNI(NodeActiu) = New SNI
                    TipusDevice(NodeActiu) = "SNI"
                    fSNI(NodeActiu).MdiParent = fPrincipal
                    fSNI(NodeActiu).WindowState = FormWindowState.Maximized
                    fSNI(NodeActiu).Show()
                End If
                fSNI(NodeActiu).FileName = filestr
                filestr = fSNI(NodeActiu).FileName
                fSNI(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SVA" 'SVA. Screen Voice Adaptation.
                'El nom final del fitxer es completa despres de la revisio del tipo de formulari, al finalitzar la sub

                If origen = 4 Or origen = 1 Then
                    ' Same create-or-reuse sequence as the SA families; filestr is again taken
                    ' back from the form before the tree node is named.
                    fSVA(NodeActiu) = New SVA
                    TipusDevice(NodeActiu) = "SVA"
                    fSVA(NodeActiu).MdiParent = fPrincipal
                    fSVA(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVA(NodeActiu).Show()
                End If
                fSVA(NodeActiu).FileName = filestr
                filestr = fSVA(NodeActiu).FileName
                fSVA(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SVC" 'SVC. Screen Voice Call
                If origen = 4 Or origen = 1 Then
                    fSVC(NodeActiu) = New SVC
                    TipusDevice(NodeActiu) = "SVC"
                    fSVC(NodeActiu).MdiParent = fPrincipal
                    fSVC(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVC(NodeActiu).Show()
                End If
                fSVC(NodeActiu).FileName = filestr
                filestr = fSVC(NodeActiu).FileName
                fSVC(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SVO" 'SVO. Screen Voice Office
                If origen = 4 Or origen = 1 Then
                    fSVO(NodeActiu) = New SVO
                    TipusDevice(NodeActiu) = "SVO"
                    fSVO(NodeActiu).MdiParent = fPrincipal
                    fSVO(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVO(NodeActiu).Show()
                End If
                fSVO(NodeActiu).FileName = filestr
                filestr = fSVO(NodeActiu).FileName
                fSVO(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SVP" 'SVP. Screen Voice Parking
                If origen = 4 Or origen = 1 Then
                    fSVP(NodeActiu) = New SVP
                    TipusDevice(NodeActiu) = "SVP"
                    fSVP(NodeActiu).MdiParent = fPrincipal
                    fSVP(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVP(NodeActiu).Show()
                End If
                fSVP(NodeActiu).FileName = filestr
                filestr = fSVP(NodeActiu).FileName
                fSVP(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SVH" 'SVH. Screen Voice Home
                If origen = 4 Or origen = 1 Then
                    fSVH(NodeActiu) = New SVH
                    TipusDevice(NodeActiu) = "SVH"
                    fSVH(NodeActiu).MdiParent = fPrincipal
                    fSVH(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVH(NodeActiu).Show()
                End If
                fSVH(NodeActiu).FileName = filestr
                filestr = fSVH(NodeActiu).FileName
                fSVH(NodeActiu).AplicaValors(forcaQuartNode)


            Case "SVI" 'SVI. Screen Voice Independent
                If origen = 4 Or origen = 1 Then
                    fSVI(NodeActiu) = New SVI
                    TipusDevice(NodeActiu) = "SVI"
                    fSVI(NodeActiu).MdiParent = fPrincipal
                    fSVI(NodeActiu).WindowState = FormWindowState.Maximized
                    fSVI(NodeActiu).Show()
                End If
                fSVI(NodeActiu).FileName = filestr
                filestr = fSVI(NodeActiu).FileName
                fSVI(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SHA" 'SHA. Screen Home Automation
                If origen = 4 Or origen = 1 Then
                    fSHA(NodeActiu) = New SHA
                    TipusDevice(NodeActiu) = "SHA"
                    fSHA(NodeActiu).MdiParent = fPrincipal
                    fSHA(NodeActiu).WindowState = FormWindowState.Maximized
                    fSHA(NodeActiu).Show()
                End If
                fSHA(NodeActiu).FileName = filestr
                filestr = fSHA(NodeActiu).FileName
                fSHA(NodeActiu).AplicaValors(forcaQuartNode)

            Case "SHG" 'SHG. Screen Home Garden
                If origen = 4 Or origen = 1 Then
                    fSHG(NodeActiu) = New SHG
                    TipusDevice(NodeActiu) = "SHG"
                    fSHG(NodeActiu).MdiParent = fPrincipal
                    fSHG(NodeActiu).WindowState = FormWindowState.Maximized
                    fSHG(NodeActiu).Show()
                End If
                fSHG(NodeActiu).FileName = filestr
                filestr = fSHG(NodeActiu).FileName
                fSHG(NodeActiu).AplicaValors(forcaQuartNode)

            ' CAL models use two shared forms rather than per-slot ones, and these are created
            ' anew whatever origen is. Characters 3 to 5 choose the form, so "CALSVA..." opens
            ' calSVA. Any other value opens nothing, and filestr is not passed to either form.
            Case "CAL" 'Conjunt de calefaccio
                TipusDevice(NodeActiu) = "CAL"
                strGama = mdl.Substring(3, 3)
                Select Case strGama
                    Case "SVA"
                        fCALSVA = New calSVA
                        fCALSVA.MdiParent = fPrincipal
                        fCALSVA.WindowState = FormWindowState.Maximized
                        fCALSVA.Show()
                        fCALSVA.aplicaValors()
                    Case "SVC"
                        fCALSVC = New calSVC
                        fCALSVC.MdiParent = fPrincipal
                        fCALSVC.WindowState = FormWindowState.Maximized
                        fCALSVC.Show()
                        fCALSVC.aplicaValors()
                End Select

        End Select

        addFormulari()

        ' Only origen 4 names a new tree node from the file name. origen 2 and 5 pass filestr to
        ' modTreeViewNode, and 3 passes an empty string. origen 1 or any other value adds a node
        ' named after the model.
        If origen = 4 Then
            'extreure el nom del dispositiu si s'ha carregat de un fitxer
            ModelTbitFixos = Len(Mid(filestr, InStrRev(Replace(filestr, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1))
            ' Keeps only the file name and drops its last four characters, the extension. For
            ' example, "C:\cfg\SAA93A8vvSAA_Prg0.dgt" gives "SAA93A8vvSAA_Prg0". With no
            ' folder separator, InStrRev returns 0 and the whole string is used.
            filestr = Mid(filestr, InStrRev(Replace(filestr, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, ModelTbitFixos - 4)
            addTreeViewNode(filestr, NodeActiu)

        ElseIf origen = 2 Or origen = 5 Then
            modTreeViewNode(filestr, NodeActiu)
        ElseIf origen = 3 Then 'la gama es quedarà amb el nom per defecte definit los colocar el formulari
            modTreeViewNode("", NodeActiu)
        Else
            addTreeViewNode(Model(NodeActiu), NodeActiu)
        End If

        controlBarraEinesDev()
        controlMenusSpecificDev()

    End Sub


    ''' <summary>
    ''' Turns a device-family index indSel and a mode NouNotObrir into a file to open, then opens it
    ''' in a new slot through NouFormulari with origen 4. Nothing opens when every slot is taken,
    ''' when no file path results, or when controlTipusFile returns True.
    ''' </summary>
    Public Sub NouDispositiu(ByVal NouNotObrir As Byte, ByVal indSel As Integer)

        ''NouNotObrir = 0 'nou
        ''NouNotObrir = 1 'obrir
        ''NouNotObrir = 2 'obrir des de la tecla ENTER

        Dim nomDispositiu As String
        Dim auxi As String
        Dim NodeDefault, vResult As Integer
        ' This local Boolean hides the module's per-slot fSalvat array inside this sub. The array
        ' entry is set later by NouFormulari from the value passed to it.
        Dim fSalvat As Boolean

        'Situació de la cerca del primer node inactiu de la colecció de dispositius
        NodeDefault = 0
        ' Scans slots 0 to 30 for the first one whose fPresent is 0. If all 31 are taken, the loop
        ' ends with NodeDefault at 31. NodeDefault only serves this capacity check; the slot
        ' actually used comes from firstNodeInac.
        Do
            'Buscar el primer node disponible
            If fPresent(NodeDefault) = 0 Then
                Exit Do
            Else
                NodeDefault += 1
            End If
        Loop While NodeDefault <= 30
        '******************************************************************

        If NodeDefault >= 31 Then
            MsgBox(msg(109), vbOKOnly)
        Else

            'a partir de la seleccó, s'estableix el nom de l'equip corresponet
            Select Case indSel
                Case 5
                    nomDispositiu = "SNI"
                Case 7
                    nomDispositiu = "SVA"
                Case 8
                    nomDispositiu = "SVH"
                Case 9
                    nomDispositiu = "SVC"
                Case 10
                    nomDispositiu = "SVI"
                Case 12
                    nomDispositiu = "SVO"
                Case 13
                    nomDispositiu = "SVP"

                Case 15
                    nomDispositiu = "SAA"
                Case 16
                    nomDispositiu = "SAB"
                Case 17
                    nomDispositiu = "SAC"
                Case 18
                    nomDispositiu = "SAD"
                Case 19
                    nomDispositiu = "SAJ"

                Case 21
                    nomDispositiu = "SHA"
                Case 22
                    nomDispositiu = "SHG"
            End Select

            ' In VB, comparing a String with Nothing treats Nothing as "". An empty path therefore
            ' counts as no selection here and in the check before opening.
            If NouNotObrir = 1 Then 'si s'obrís des de 'Fitxer'.... ''
                'obrir un diàleg d'obertura cap al 'path' de cada gama
                auxi = openfile(nomDispositiu, True)
                'si hi ha un nom de model seleccionat i s'accepta la operació
                If auxi <> Nothing Then
                    'es retornen les sis lletres estàndars de cada model
                    nomDispositiu = NomModelT
                End If
            Else
                ' Bit 16 of vNewOpen2 is ORed in only for NouNotObrir 0; mode 2 (Enter) leaves
                ' vNewOpen2 as it was.
                If NouNotObrir = 0 Then vNewOpen2 = vNewOpen2 Or 16
                gamaTSeleccio = nomDispositiu
                fNewOpen = New FormNewOpen
                fNewOpen.Text = nomDispositiu
                fNewOpen.ShowDialog()

                ' The two low bits of vNewOpen choose the path: 2 builds a configuration file name
                ' from the flag bits, 1 shows the file dialog, and 0 or 3 cancels.
                Select Case vNewOpen And 3
                    ''Obrir des de l'estructura de carpetes 
                    Case 2
                        ' auxi is built as the file name and nomDispositiu as a model name, in
                        ' parallel. For family "SAA" with vNewOpen 146 (2+128+16), and
                        ' gamaTSeleccio still "SAA", the file is pathConfig &
                        ' "SAA93A8vvSAA_Prg0.dgt" and the model is "SAA93A800SAA".
                        auxi = nomDispositiu & "93A"
                        nomDispositiu = nomDispositiu & "93A"
                        ' Exactly one of bits 128, 64 and 32 must be set; any other combination,
                        ' such as 192, adds no digit group.
                        Select Case vNewOpen And 224
                            Case 128
                                auxi = auxi & "8vv"
                                nomDispositiu = nomDispositiu & "800"
                            Case 64
                                auxi = auxi & "4vv"
                                nomDispositiu = nomDispositiu & "400"
                            Case 32
                                ' Under bit 32, the low four bits of vNewOpen2 decide: exactly 1
                                ' gives the 3 group, and any other value gives the 0 group.
                                If (vNewOpen2 And 15) = 1 Then
                                    auxi = auxi & "3vv"
                                    nomDispositiu = nomDispositiu & "300"
                                Else
                                    auxi = auxi & "0vv"
                                    nomDispositiu = nomDispositiu & "000"
                                End If
                        End Select

                        auxi = auxi & gamaTSeleccio
                        nomDispositiu = nomDispositiu & gamaTSeleccio
                        ' Exactly one of bits 16, 8 and 4 picks the _Prg suffix; any other
                        ' combination adds none.
                        Select Case vNewOpen And 28
                            Case 16
                                auxi = auxi & "_Prg0"
                            Case 8
                                auxi = auxi & "_Prg1"
                            Case 4
                                auxi = auxi & "_Prg2"
                        End Select
                        auxi = pathConfig & auxi & ".dgt"
                        auxi = openfile(auxi, False)
                        ' Marks the result as new, so the form opens with fSalvat False.
                        NouNotObrir = 0
                    Case 1
                        auxi = openfile(nomDispositiu, True)
                        If auxi <> Nothing Then nomDispositiu = NomModelT
                        ' Marks the result as opened from a file, so the form opens with fSalvat
                        ' True.
                        NouNotObrir = 1
                    Case Else
                        auxi = Nothing
                End Select
                ''fin de la instruccio NewOpen
            End If
            ''             buscar node disponible
            ''Vc32
            If auxi <> Nothing Then
                ' A True result from controlTipusFile ends the sub here without opening anything.
                ' NomModelT is its first argument; nomDispositiu is only passed as the second.
                If controlTipusFile(NomModelT, nomDispositiu, False) Then
                Else
                    firstNInactTreeView = firstNodeInac()
                    lastNActTreeView = lastNodeAct()

                    ' The new slot is the one firstNodeInac returns. It must be placed in
                    ' NodeActiu before NouFormulari runs, since every per-slot write there uses
                    ' NodeActiu.
                    NodeActiu = firstNInactTreeView

                    upgrading(NodeActiu) = False
                    downgrading(NodeActiu) = False

                    If NouNotObrir = 1 Then
                        fSalvat = True
                    Else
                        fSalvat = False
                    End If

                    ' Always uses origen 4, so a new form is created and the tree node is named
                    ' after the file in auxi. The model and version come from NomModelT and
                    ' NumVersioT, not from nomDispositiu.
                    NouFormulari(4, NomModelT, NumVersioT, auxi, fSalvat)
                End If
            End If
        End If
        ' Runs on every path, including the full-slots message, so the next call starts with both
        ' flag sets cleared to their default.
        vNewOpen = Nothing
        vNewOpen2 = Nothing
    End Sub


#End Region


End Module
