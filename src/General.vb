''' <summary>
''' Keeps the main MDI window's device tree, toolbars and menus in step with per-slot state held in
''' shared arrays indexed by slot 0 to 31, such as fPresent, fActiu and Model, and with the slot
''' chosen in NodeActiu. Tree labels start with a two-digit one-based slot number and a colon. Each
''' tree routine parses that prefix back to find a node, then calls CtrlIconesConexio to reset the
''' icons. Device-specific work goes to per-type form arrays, chosen by the first three letters of
''' Model or by TipusDevice, so NodeActiu must be set before those calls. Edit and logging modes
''' save the toolbar button states in ToolBarGenSt and ToolBarDevSt before disabling the buttons,
''' and the matching False call restores them, so each True call must come before its False call.
''' </summary>
Module General

    'Estats d'un feix (fPresent), amb els valors de NO_PRESENT ... EN_LINEA_UNPLUGGED
    Public Enum enumEstatD
        ''' <summary>
        ''' The code compares fPresent with bare numbers. Values 1, 2, 3 and 6 mark a slot as taken
        ''' in lastNodeAct and firstNodeInac, while 4 and 5 choose the alternate tree icons and
        ''' disable toolbar buttons 6, 7 and 9.
        ''' </summary>
        foraRang = 1
        fitxerOberta = 2
        fitxerNouDispositiu = 3
        aparellNouSenseNSerie = 4
        fitxerCanviDispositiu = 6
    End Enum


    Public pParam As Object

    ''' <summary>
    ''' Asks whether to save, with a message chosen by alert code 1, 2 or 3, then closes every MDI
    ''' child. Returns True when no child is left, and False on Cancel without closing anything.
    ''' </summary>
    Public Function closeMdiWindows(ByVal alert As Byte) As Boolean
        Dim i As Integer
        Dim resMsgBox As MsgBoxResult
        Dim fHijos() As System.Windows.Forms.Form 'Array amb totes les fiques obertes per l'usuari
        fHijos = Inici.fPrincipal.MdiChildren() 'array amb els formularis fills oberts de la MDIForm principal

        If (fHijos.GetLength(0) = 0) Then 'no hi ha finestres obertes
            Return True
        End If
        ' Defaulting to Yes means an alert code outside 1 to 3 closes every window as if the user
        ' had answered Yes, without asking.
        resMsgBox = MsgBoxResult.Yes
        Select Case alert

            Case 1
                'Realitza alguna de les agrupades
                resMsgBox = MsgBox(Idiomes.msg(105) & vbNewLine & Idiomes.msg(107), MsgBoxStyle.YesNoCancel)
            Case 2
                'Realitza alguna de les agrupades
                resMsgBox = MsgBox(Idiomes.msg(106) & vbNewLine & Idiomes.msg(107), MsgBoxStyle.YesNoCancel)
            Case 3
                ' Code 3 offers only Yes or No, so the user cannot cancel the close.
                resMsgBox = MsgBox(Idiomes.msg(124) & vbNewLine & Idiomes.msg(107), MsgBoxStyle.YesNo)
        End Select
        If resMsgBox <> MsgBoxResult.Cancel Then

            ' The flag stays set for the whole loop so every Close call sees the same answer: 1
            ' after Yes, 2 after No. It returns to 0 once the loop ends.
            If resMsgBox = MsgBoxResult.Yes Then
                modConstants.saveAllFiles = 1
            Else
                'siempre que sea sólo una finestra casi seguro que es No
                modConstants.saveAllFiles = 2
            End If
            ' The loop walks the array captured before any window closed, so closing a child does
            ' not shift the indices.
            For i = 0 To fHijos.GetLength(0) - 1
                If (fHijos(i).IsMdiChild = True) Then
                    ' NodeActiu is set from the window title before closing, reading two
                    ' characters at position 6 as a one-based slot number, so a title with "05"
                    ' there gives slot 4. A title shorter than eight characters, or non-digits
                    ' there, makes Substring or CInt throw.
                    NodeActiu = CInt(fHijos(i).Text.Substring(6, 2)) - 1
                    fHijos(i).Close()
                End If
            Next

            modConstants.saveAllFiles = 0
            ' A window whose save failed stays open, and then not every window is closed.
            Return Inici.fPrincipal.MdiChildren.Length = 0
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Scans from slot 31 down to slot 1 and returns the highest slot that is active or whose
    ''' fPresent is 1, 2, 3 or 6. Slot 0 is never checked, and 0 is also the result when nothing
    ''' matches, so the two cases look the same.
    ''' </summary>
    Public Function lastNodeAct()
        Dim i As Integer
        For i = 0 To 30
            If (fActiu(31 - i) = True) Then
                Return 31 - i
            End If
            If (fPresent(31 - i) = 1) Then
                Return 31 - i
            End If
            If (fPresent(31 - i) = 2) Then
                Return 31 - i
            End If
            If (fPresent(31 - i) = 3) Then
                Return 31 - i
            End If
            If (fPresent(31 - i) = 6) Then
                Return 31 - i
            End If
        Next
        Return 0

    End Function

    ''' <summary>
    ''' Returns the lowest slot from 0 to 30 that is inactive and whose fPresent is none of 1, 2, 3
    ''' or 6. When slots 0 to 30 are all taken, the For loop leaves i at 31, so 31 is returned
    ''' without slot 31 being checked.
    ''' </summary>
    Public Function firstNodeInac()
        Dim i As Integer

        For i = 0 To 30
            If (Not fActiu(i)) AndAlso (fPresent(i) <> 1) And (fPresent(i) <> 6) And (fPresent(i) <> 2) And (fPresent(i) <> 3) Then
                Exit For
            End If
        Next
        Return i

    End Function
    ''' <summary>
    ''' Resets the icons of each top-level tree node. The node for nAct gets image 2 or 3 and the
    ''' others get 0 or 1, with the lower index of each pair going to slots whose fPresent is 4 or
    ''' 5.
    ''' </summary>
    Public Sub CtrlIconesConexio(ByVal nAct As Integer, ByVal nouTreeNode As Boolean)

        Dim i As Integer
        Dim nNode As Integer
        Dim tmpTreeNode As TreeNode

        For i = 0 To Inici.fPrincipal.ArbreDevices.GetNodeCount(False) - 1
            tmpTreeNode = Inici.fPrincipal.ArbreDevices.Nodes(i)
            ' The slot comes from the two-digit label prefix, so a node labelled "05:..." maps to
            ' slot 4.
            nNode = CInt(tmpTreeNode.Text.Substring(0, 2)) - 1

            If nNode = nAct Then
                If ((fPresent(nNode) = 4) Or (fPresent(nNode) = 5)) Then
                    tmpTreeNode.ImageIndex = 2
                    tmpTreeNode.SelectedImageIndex = 2
                Else
                    tmpTreeNode.ImageIndex = 3
                    tmpTreeNode.SelectedImageIndex = 3
                End If
            Else
                ' Only when nouTreeNode is True is the selected image of the node in
                ' lastSelectedTreeNode changed, back to 0 or 1.
                If (nouTreeNode = True) And ((lastSelectedTreeNode) = nNode) Then
                    If ((fPresent(nNode) = 4) Or (fPresent(nNode) = 5)) Then
                        tmpTreeNode.SelectedImageIndex = 0
                    Else
                        tmpTreeNode.SelectedImageIndex = 1
                    End If
                End If
                If ((fPresent(nNode) = 4) Or (fPresent(nNode) = 5)) Then
                    tmpTreeNode.ImageIndex = 0
                Else
                    tmpTreeNode.ImageIndex = 1
                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Adds a node labelled with the padded slot number, a colon and str, for example "05:ABC" for
    ''' nAct 4. It selects the node and keeps it in treeNodeActiu and in fSeqTreeNode at index
    ''' fSeqInd.
    ''' </summary>
    Public Sub addTreeViewNode(ByVal str As String, ByVal nAct As Integer)
        Dim strNode As String

        strNode = nAct + 1
        ' Padding to two digits keeps the Substring(0, 2) parsing in the other tree routines
        ' working: slot 0 gives "01" and slot 31 gives "32".
        If (nAct + 1) < 10 Then
            strNode = "0" & strNode
        End If

        strNode = strNode & ":"
        treeNodeActiu = New TreeNode(strNode & str)
        Inici.fPrincipal.ArbreDevices.Nodes.Add(treeNodeActiu)
        fSeqTreeNode(fSeqInd) = treeNodeActiu
        Inici.fPrincipal.ArbreDevices.SelectedNode = treeNodeActiu

        ' A node whose slot is above lastNActTreeView, or any node when lastNActTreeView is 0,
        ' stays appended at the end. Otherwise it moves to tree position firstNInactTreeView,
        ' which Insert uses as a node index, not a slot.
        If (nAct > lastNActTreeView) Or (lastNActTreeView = 0) Then

        Else
            ' Removing and reinserting the same TreeNode object keeps the references in
            ' treeNodeActiu and fSeqTreeNode valid.
            treeNodeActiu.Remove()
            Inici.fPrincipal.ArbreDevices.Nodes.Insert(firstNInactTreeView, treeNodeActiu)

        End If
        CtrlIconesConexio(nAct, True)

    End Sub

    ''' <summary>
    ''' Relabels the first tree node whose prefix names slot nAct. With a path in str, the label
    ''' becomes the prefix plus the trimmed file name; with an empty str, it becomes the prefix plus
    ''' the model text.
    ''' </summary>
    Public Sub modTreeViewNode(ByVal str As String, ByVal nAct As Integer)
        Dim i As Integer
        Dim longitud As Integer

        longitud = Inici.fPrincipal.ArbreDevices.GetNodeCount(False)

        For i = 0 To longitud - 1

            ' The two-character prefix is converted implicitly to a number before 1 is subtracted,
            ' so a label that does not start with digits makes this comparison throw.
            If Inici.fPrincipal.ArbreDevices.Nodes(i).Text.Substring(0, 2) - 1 = nAct Then

                If str <> "" Then
                    ' Takes the file name after the last folder separator and drops its last four
                    ' characters. For example, "dir\abc.txt" gives "abc", and the label "05:abc"
                    ' for nAct 4. A name shorter than four characters makes Mid throw.
                    longitud = Len(Mid(str, InStrRev(Replace(str, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1)) 'Len(Mid...) que fem li retorna el llarg del nom +.txt
                    str = Mid(str, InStrRev(Replace(str, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar) + 1, longitud - 4)
                    If (nAct + 1) < 10 Then
                        str = "0" & (nAct + 1).ToString & ":" & str
                    Else
                        str = (nAct + 1).ToString & ":" & str
                    End If

                Else
                    If (nAct + 1) < 10 Then
                        str = "0" & (nAct + 1).ToString & ":"
                    Else
                        str = (nAct + 1).ToString & ":"
                    End If
                    ' The model text is taken from slot NodeActiu, not from nAct.
                    str = str + Model(NodeActiu)

                End If
                Inici.fPrincipal.ArbreDevices.Nodes(i).Text = str

                Exit For
            End If
        Next
        ' Passing False leaves the selected image of the other nodes untouched.
        CtrlIconesConexio(nAct, False)
    End Sub

    ''' <summary>
    ''' Removes the node for slot nAct and clears that slot's state. When no node matches, the slot
    ''' state is left as it was. Once the tree is empty, the device toolbar buttons are disabled.
    ''' </summary>
    Public Sub eraseTreeViewNode(ByVal nAct As Integer)
        Dim i As Integer
        Dim longitud As Integer

        longitud = Inici.fPrincipal.ArbreDevices.GetNodeCount(False)

        For i = 0 To longitud - 1
            If Inici.fPrincipal.ArbreDevices.Nodes(i).Text.Substring(0, 2) - 1 = nAct Then
                ' Exit For right after Remove is needed because the loop bound was read before the
                ' removal, and going on would index past the shrunk collection.
                Inici.fPrincipal.ArbreDevices.Nodes(i).Remove()
                fPresent(nAct) = 0
                fActiu(nAct) = False
                nNode(nAct) = 32
                versioDevice(nAct) = Nothing
                Exit For
            End If
        Next
        longitud = Inici.fPrincipal.ArbreDevices.GetNodeCount(False)
        If longitud = 0 Then
            controlBarraEinesDev(False, False) 'deshabilita algunes opcions de la barra d'eines de dispositius
        End If
        CtrlIconesConexio(nAct, False)
    End Sub
    ''' <summary>
    ''' Brings the form of slot NodeActiu to the front, choosing the form array by the first three
    ''' letters of Model(NodeActiu); SVF shares fSVP and SVE shares fSVO. For a known prefix it also
    ''' marks the slot active and refreshes the toolbar and menus, while an unknown prefix does
    ''' nothing. A model shorter than three characters makes Substring throw.
    ''' </summary>
    Public Sub openTreeViewNode()
        Dim esSV As Boolean = False
        Dim tipusDev As String

        tipusDev = Model(NodeActiu).Substring(0, 3)
        'Dependra del tipus de sisma:
        If tipusDev = "SNI" Then
            esSV = True
            fSNI(NodeActiu).Activate()
        ElseIf tipusDev = "SVA" Then
            esSV = True
            fSVA(NodeActiu).Activate()
        ElseIf tipusDev = "SVC" Then
            esSV = True
            fSVC(NodeActiu).Activate()
        ElseIf ((tipusDev = "SVF") OrElse (tipusDev = "SVP")) Then
            esSV = True
            fSVP(NodeActiu).Activate()
        ElseIf ((tipusDev = "SVE") OrElse (tipusDev = "SVO")) Then
            esSV = True
            fSVO(NodeActiu).Activate()
        ElseIf tipusDev = "SVI" Then
            esSV = True
            fSVI(NodeActiu).Activate()
        ElseIf tipusDev = "SVH" Then
            esSV = True
            fSVH(NodeActiu).Activate()
        ElseIf tipusDev = "SAA" Then
            esSV = True
            fSAA(NodeActiu).Activate()
        ElseIf tipusDev = "SAB" Then
            esSV = True
            fSAB(NodeActiu).Activate()
        ElseIf tipusDev = "SAC" Then
            esSV = True
            fSAC(NodeActiu).Activate()
        ElseIf tipusDev = "SAD" Then
            esSV = True
            fSAD(NodeActiu).Activate()
        ElseIf tipusDev = "SAJ" Then
            esSV = True
            fSAJ(NodeActiu).Activate()
        ElseIf tipusDev = "SHA" Then
            esSV = True
            fSHA(NodeActiu).Activate()
        ElseIf tipusDev = "SHG" Then
            esSV = True
            fSHG(NodeActiu).Activate()
        End If

        If esSV = True Then
            If (Not fActiu(NodeActiu)) Then
                fActiu(NodeActiu) = True
            Else

                Select Case fPresent(NodeActiu)
                    Case 0

                    Case 1

                    Case 2

                    Case 3

                    Case 4

                    Case 5

                End Select

            End If

            ' The overload with no arguments sets the buttons from fPresent(NodeActiu).
            controlBarraEinesDev()
            ' This dispatches by TipusDevice rather than Model, and it has no SVF or SVE case.
            controlMenusSpecificDev()
        End If
    End Sub

    ''' <summary>
    ''' Only in MF_RS485 mode, checks whether the number typed in nouNode is already held in nNode
    ''' by another of slots 0 to 30. If so, it shows a message prefixed with str, selects the text,
    ''' focuses the box and returns True. The scan stops at the first match, so it returns False
    ''' when that match is slot NodeActiu itself.
    ''' </summary>
    Public Function nNodeRepetit(ByVal str As String, ByVal nouNode As TextBox) As Boolean
        Dim i As Integer

        If vMFuncionament <> "MF_RS485" Then
            Return False
        End If
        For i = 0 To 30

            If nNode(i) = nouNode.Text Then
                If i <> modConstants.NodeActiu Then
                    MsgBox(str & ":" & vbNewLine & nouNode.Text & Idiomes.msg(135))
                    nouNode.SelectionStart = 0
                    nouNode.SelectionLength = Len(nouNode.Text)
                    nouNode.Focus()

                    Return True
                Else

                    Return False

                End If
            End If
        Next i

        Return False
    End Function
    ''' <summary>
    ''' mode sets buttons 0, 1, 2, 4 and 11, and modeComm sets 6, 7 and 9. eraseTreeViewNode passes
    ''' False for both once the tree is empty.
    ''' </summary>
    Public Sub controlBarraEinesDev(ByVal mode As Boolean, ByVal modeComm As Boolean)

        Inici.fPrincipal.ToolBarDev.Buttons(1).Enabled = mode   ' = boto "Parametres de l'equip"
        Inici.fPrincipal.ToolBarDev.Buttons(2).Enabled = mode   ' = boto "Mapa d'estats de l'equip"
        Inici.fPrincipal.ToolBarDev.Buttons(0).Enabled = mode   ' = boto "Sinòptic del sistema"
        Inici.fPrincipal.ToolBarDev.Buttons(4).Enabled = mode   'boto Modifica propietats del sistema
        Inici.fPrincipal.ToolBarDev.Buttons(11).Enabled = mode  'boto Edicio de la configuracio
        Inici.fPrincipal.ToolBarDev.Buttons(6).Enabled = modeComm ' boto Canvia l'estat de l'equip
        Inici.fPrincipal.ToolBarDev.Buttons(7).Enabled = modeComm ' boto Canvia hora
        Inici.fPrincipal.ToolBarDev.Buttons(9).Enabled = modeComm
    End Sub
    ''' <summary>
    ''' Lets the form of slot NodeActiu, chosen by TipusDevice, update its own menus; an unlisted
    ''' type does nothing.
    ''' </summary>
    Public Sub controlMenusSpecificDev()

        Select Case TipusDevice(NodeActiu)

            Case "SNI"
                fSNI(NodeActiu).controlMenusDev()
            Case "SVA"
                fSVA(NodeActiu).controlMenusDev()

            Case "SVC"
                fSVC(NodeActiu).controlMenusDev()

            Case "SVO"
                fSVO(NodeActiu).controlMenusDev()


            Case "SVP"
                fSVP(NodeActiu).controlMenusDev()

            Case "SVH"
                fSVH(NodeActiu).controlMenusDev()

            Case "SVI"
                fSVI(NodeActiu).controlMenusDev()

            Case "SAA"
                fSAA(NodeActiu).controlMenusDev()

            Case "SAB"
                fSAB(NodeActiu).controlMenusDev()

            Case "SAC"
                fSAC(NodeActiu).controlMenusDev()

            Case "SAD"
                fSAD(NodeActiu).controlMenusDev()

            Case "SAJ"
                fSAJ(NodeActiu).controlMenusDev()

            Case "SHA"
                fSHA(NodeActiu).controlMenusDev()


            Case "SHG"
                fSHG(NodeActiu).controlMenusDev()
        End Select

    End Sub
    ''' <summary>
    ''' Buttons 0, 1, 2, 4 and 11 are always enabled. When fPresent is 4 or 5, buttons 6, 7 and 9
    ''' are disabled; otherwise 6 and 9 are enabled and 7 is enabled unless fPresent is 6, so
    ''' fPresent 6 leaves 7 off.
    ''' </summary>
    Public Sub controlBarraEinesDev()

        'Control que activa o desactiva botons, menus, etc, depenent de l'estat del dispositiu
        Inici.fPrincipal.ToolBarDev.Buttons(1).Enabled = True 'Parametres de l'equip
        Inici.fPrincipal.ToolBarDev.Buttons(2).Enabled = True  'Mapa d'estat general de l'equip
        Inici.fPrincipal.ToolBarDev.Buttons(0).Enabled = True
        Inici.fPrincipal.ToolBarDev.Buttons(11).Enabled = True  'boto Edicio de la configuracio
        Inici.fPrincipal.ToolBarDev.Buttons(4).Enabled = True    'boto Modifica propietats del sistema
        If (fPresent(NodeActiu) = 4) Or (fPresent(NodeActiu) = 5) Then
            Inici.fPrincipal.ToolBarDev.Buttons(6).Enabled = False
            Inici.fPrincipal.ToolBarDev.Buttons(7).Enabled = False
            Inici.fPrincipal.ToolBarDev.Buttons(9).Enabled = False
        Else
            Inici.fPrincipal.ToolBarDev.Buttons(6).Enabled = True
            Inici.fPrincipal.ToolBarDev.Buttons(9).Enabled = True
            If fPresent(NodeActiu) = 6 Then
                Inici.fPrincipal.ToolBarDev.Buttons(7).Enabled = False
            Else
                Inici.fPrincipal.ToolBarDev.Buttons(7).Enabled = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' While editing, the tree, the Eines and Ajuda menus and child menu items 0 and 2 are
    ''' disabled, buttons 13 and 14 are enabled, button 11 shows as pushed, and modeEdicio records
    ''' the state.
    ''' </summary>
    Public Sub selConfiguracioEdicio(ByVal edicio As Boolean)
        Dim frmChild As Form
        Dim i As Integer

        Inici.fPrincipal.ArbreDevices.Enabled = Not edicio
        For Each frmChild In Inici.fPrincipal.MdiChildren
            ' Each child form must have a Menu with at least three items, or this line throws.
            frmChild.Menu.MenuItems(0).Enabled = Not edicio
            frmChild.Menu.MenuItems(2).Enabled = Not edicio
        Next
        Inici.fPrincipal.MnuEines.Enabled = Not edicio
        Inici.fPrincipal.MnuAjuda.Enabled = Not edicio

        Inici.fPrincipal.ToolBarDev.Buttons(13).Enabled = edicio
        Inici.fPrincipal.ToolBarDev.Buttons(14).Enabled = edicio
        Inici.fPrincipal.ToolBarDev.Buttons(11).Pushed = edicio  'boto Edicio de la configuracio

        modeEdicio = edicio

        ' Entering saves general buttons 0 to 25 and device buttons 0 to 12 before disabling them,
        ' and leaving restores them from those arrays. Buttons 13 and 14 are outside the saved
        ' range, so their enabling here survives. selConfiguracioLogging uses the same arrays, so
        ' the two modes must not overlap, or one save overwrites the other.
        If edicio = True Then

            For i = 0 To 25
                ToolBarGenSt(i) = Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled
                Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled = False
            Next
            For i = 0 To 12
                ToolBarDevSt(i) = Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled
                Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled = False
            Next

        Else
            For i = 0 To 25
                Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled = ToolBarGenSt(i)
            Next
            For i = 0 To 12
                Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled = ToolBarDevSt(i)
            Next


        End If

    End Sub


    ''' <summary>
    ''' Follows the same pattern for logging mode, but it also disables child menu item 1 and saves
    ''' device buttons 0 to 14. It leaves button 11 and modeEdicio alone.
    ''' </summary>
    Public Sub selConfiguracioLogging(ByVal logging As Boolean)
        Dim frmChild As Form
        Dim i As Integer

        Inici.fPrincipal.ArbreDevices.Enabled = Not logging
        For Each frmChild In Inici.fPrincipal.MdiChildren
            frmChild.Menu.MenuItems(0).Enabled = Not logging
            frmChild.Menu.MenuItems(2).Enabled = Not logging
            frmChild.Menu.MenuItems(1).Enabled = Not logging
        Next
        Inici.fPrincipal.MnuEines.Enabled = Not logging
        Inici.fPrincipal.MnuAjuda.Enabled = Not logging

        If logging = True Then

            For i = 0 To 25
                ToolBarGenSt(i) = Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled
                Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled = False
            Next
            For i = 0 To 14
                ToolBarDevSt(i) = Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled
                Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled = False
            Next

        Else
            For i = 0 To 25
                Inici.fPrincipal.ToolBarGen.Buttons(i).Enabled = ToolBarGenSt(i)
            Next
            For i = 0 To 14
                Inici.fPrincipal.ToolBarDev.Buttons(i).Enabled = ToolBarDevSt(i)
            Next


        End If

    End Sub
    ''' <summary>
    ''' The shared edit state is set first; then the form of slot NodeActiu, chosen by TipusDevice,
    ''' enters its own edit mode. For an unlisted type, only the shared state changes.
    ''' </summary>
    Public Sub entraEnEdicioGeneral()
        selConfiguracioEdicio(True)
        Select Case TipusDevice(NodeActiu)

            Case "SNI"
                fSNI(NodeActiu).entraEnEdicio()
            Case "SVA"
                fSVA(NodeActiu).entraEnEdicio()
            Case "SVC"
                fSVC(NodeActiu).entraEnEdicio()
            Case "SVP"
                fSVP(NodeActiu).entraEnEdicio()
            Case "SVO"
                fSVO(NodeActiu).entraEnEdicio()
            Case "SVH"
                fSVH(NodeActiu).entraEnEdicio()
            Case "SVI"
                fSVI(NodeActiu).entraEnEdicio()
            Case "SAA"
                fSAA(NodeActiu).entraEnEdicio()
            Case "SAB"
                fSAB(NodeActiu).entraEnEdicio()
            Case "SAC"
                fSAC(NodeActiu).entraEnEdicio()
            Case "SAD"
                fSAD(NodeActiu).entraEnEdicio()
            Case "SAJ"
                fSAJ(NodeActiu).entraEnEdicio()
            Case "SHA"
                fSHA(NodeActiu).entraEnEdicio()
            Case "SHG"
                fSHG(NodeActiu).entraEnEdicio()
        End Select

    End Sub

    ''' <summary>
    ''' The shared edit state is restored only when the device form's surtDeEdicio returns True. If
    ''' it returns False while aplicantCanvis is True, the errors dialog opens modally and editing
    ''' continues. An unlisted type leaves EdicioSortida False and is handled the same way.
    ''' </summary>
    Public Sub surtDeEdicioGeneral(ByVal aplicantCanvis As Boolean)
        Dim EdicioSortida As Boolean
        Select Case TipusDevice(NodeActiu)

            Case "SNI"
                EdicioSortida = fSNI(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVA"
                EdicioSortida = fSVA(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVC"
                EdicioSortida = fSVC(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVO"
                EdicioSortida = fSVO(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVP"
                EdicioSortida = fSVP(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVH"
                EdicioSortida = fSVH(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SVI"
                EdicioSortida = fSVI(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SAA"
                EdicioSortida = fSAA(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SAB"
                EdicioSortida = fSAB(NodeActiu).surtDeEdicio(aplicantCanvis)
            Case "SAC"
                EdicioSortida = fSAC(NodeActiu).surtDeEdicio(aplicantCanvis)

            Case "SAD"
                EdicioSortida = fSAD(NodeActiu).surtDeEdicio(aplicantCanvis)

            Case "SAJ"
                EdicioSortida = fSAJ(NodeActiu).surtDeEdicio(aplicantCanvis)

            Case "SHA"
                EdicioSortida = fSHA(NodeActiu).surtDeEdicio(aplicantCanvis)

            Case "SHG"
                EdicioSortida = fSHG(NodeActiu).surtDeEdicio(aplicantCanvis)

        End Select
        If EdicioSortida = True Then
            selConfiguracioEdicio(False)
        End If
        If EdicioSortida = True Or aplicantCanvis = False Then
            Exit Sub
        End If

        presentaErrorsEdicio(True)
    End Sub
    ''' <summary>
    ''' True creates a new ShowErrorsEdicio in Inici.fED and shows it modally, returning only after
    ''' it closes. False closes the form held in Inici.fED and ignores the NullReferenceException
    ''' raised when fED is unset.
    ''' </summary>
    Public Sub presentaErrorsEdicio(ByVal obreNotTanca As Boolean)

        If Not obreNotTanca Then
            Try
                Inici.fED.Close()
            Catch _error As NullReferenceException
            End Try

        Else
            Inici.fED = New ShowErrorsEdicio
            Inici.fED.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Splits temp into a high byte (temp divided by 256, rounded down) and a low byte (temp Mod
    ''' 256), capping both at 255 above 65535. For example, 1000 gives 3 and 232, and 70000 gives
    ''' 255 and 255.
    ''' </summary>
    Public Sub NumTo2Bytes(ByVal temp, ByRef Hv, ByRef Lv)
        Hv = Int(temp / 256)
        Lv = temp Mod 256
        ' For non-negative temp this branch is reached only by a fraction such as 511.5, where Mod
        ' leaves 255.5; Lv is then capped at 255 and Hv rises from 1 to 2. A negative temp passes
        ' uncapped, so -1 gives -1 and -1.
        If Lv > 255 Then
            Lv = 255
            Hv = Hv + 1
        End If
        If Hv > 255 Then
            Lv = 255
            Hv = 255
        End If

    End Sub

End Module
