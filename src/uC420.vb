''' <summary>
''' Lets the user edit the pair of values shown in TB4mA and TB20mA for one magnitude of the active
''' node's device, and checks them against that magnitude's limits. TextesCaixes fills CMBSel420
''' with the magnitudes the device type offers. Choosing one runs CMBSel420_SelectedIndexChanged,
''' which copies nDec, cteIng, the two raw values and the min/max limits from the matching parameter
''' control on that device's form into this control's properties. The property setters then format
''' the text boxes and the limit labels. When either text box loses focus, controlValParametre
''' checks it against the same parameter's limits and paints it red if it is rejected. nDec and
''' cteIng are shared by all four setters, so they must be set before them.
''' </summary>
Public Class uC420
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Taken in Load so that the bold and regular fonts keep the control's own size, and focus
    ''' highlighting changes only the weight.
    ''' </summary>
    Dim origFontSize As Single
    ''' <summary>
    ''' Bold font applied while a text box has focus. It stays Nothing until uC420_Load runs, so it
    ''' is only meaningful after the control has loaded.
    ''' </summary>
    Dim fontNegreta As Font
    Dim fontNormal As Font
    ''' <summary>
    ''' valorMin and valorMax keep the raw value as assigned, while valor4mA and valor20mA keep the
    ''' already scaled product computed in their setters. All are Object, so the / and Format calls
    ''' on them are resolved late-bound.
    ''' </summary>
    Dim valorMin, valorMax, valor4mA, valor20mA As Object
    ''' <summary>
    ''' cteIng is the multiplier used by the v4mA and v20mA setters, and nDec (0, 1 or 2) selects
    ''' how many decimals every setter shows. Any other nDec leaves the text untouched. Both are
    ''' public so callers can set them before assigning the properties.
    ''' </summary>
    Public cteIng, nDec As Integer

#Region " COMPONENT DESIGNER "
    'Estructura de posades a MtrObert
    'Bloc 1
    ' TB4mA s'ajusta a vF4mA i vI4mA segons quedi.
    ' TB20mA s'ajusta a vF20mA i vI20mA segons quedi.
    ' CMBSel420 amb els diferents de elements de SAJ

#End Region

    '*****************************************************************
    Public Property vMin() As Object
        Get
            ' Returns the unscaled value, not the divided-by-10 or divided-by-100 form shown in
            ' LblExtInf.
            Return valorMin
        End Get
        Set(ByVal value As Object)
            ' Stored as given, and only the label shows the scaled form. Example: 1234 with nDec 2
            ' shows "12.34" (separator from current culture). This label text is later passed as
            ' the lower limit by controlValParametre(ord).
            valorMin = value
            ' nDec is read only at assignment time, so changing nDec afterwards does not reformat
            ' the label until vMin is set again.
            Select Case nDec
                Case 0
                    LblExtInf.Text = Format(valorMin, "0.")
                Case 1
                    LblExtInf.Text = Format(valorMin / 10, "0.0")
                Case 2
                    LblExtInf.Text = Format(valorMin / 100, "0.00")
            End Select
        End Set

    End Property
    ''' <summary>
    ''' Same scheme as vMin, writing to LblExtSup, whose text becomes the upper limit in the
    ''' label-based controlValParametre overload.
    ''' </summary>
    Public Property vMax() As Object
        Get
            Return valorMax
        End Get
        Set(ByVal value As Object)
            valorMax = value
            Select Case nDec
                Case 0
                    LblExtSup.Text = Format(valorMax, "0.")
                Case 1
                    LblExtSup.Text = Format(valorMax / 10, "0.0")
                Case 2
                    LblExtSup.Text = Format(valorMax / 100, "0.00")
            End Select
        End Set

    End Property
    Public Property v4mA() As Object
        Get
            ' Returns the scaled product stored by the setter, not the value that was assigned.
            Return valor4mA
        End Get
        Set(ByVal value As Object)
            ' The Hex2Dec result is divided by 16384 and multiplied by cteIng. VB's / is floating
            ' division, so the fraction is kept. Example: a Hex2Dec result of 8192 with cteIng
            ' 1000 gives 1000 × 0.5 = 500, shown as "50.0" when nDec is 1. cteIng 0 always yields
            ' 0, so cteIng must be set first.
            valor4mA = cteIng * (Hex2Dec(value) / 16384)
            Select Case nDec
                Case 0
                    ' The "0." pattern shows the value rounded to a whole number, with no
                    ' decimals.
                    TB4mA.Text = Format(valor4mA, "0.")
                Case 1
                    TB4mA.Text = Format(valor4mA / 10, "0.0")
                Case 2
                    TB4mA.Text = Format(valor4mA / 100, "0.00")
            End Select
        End Set

    End Property

    ''' <summary>
    ''' Works like v4mA but fills TB20mA; it likewise depends on cteIng and nDec already holding the
    ''' selected magnitude's settings.
    ''' </summary>
    Public Property v20mA() As Object
        Get
            Return valor20mA
        End Get
        Set(ByVal value As Object)
            ' Same scaling as v4mA: the Hex2Dec result divided by 16384, times cteIng.
            valor20mA = cteIng * (Hex2Dec(value) / 16384)
            Select Case nDec
                Case 0
                    TB20mA.Text = Format(valor20mA, "0.")
                Case 1
                    TB20mA.Text = Format(valor20mA / 10, "0.0")
                Case 2
                    TB20mA.Text = Format(valor20mA / 100, "0.00")
            End Select
        End Set
    End Property
    '*******************************************************************

    '*****************************************************************
    Public Sub canviaIdioma()
        ' All three language branches assign the same msg(169) entry. An Idioma value outside
        ' these three leaves the label text unchanged.
        Select Case Idioma
            Case "CATALA"
                LblMagSel.Text = msg(169)
            Case "ESPAÑOL"
                LblMagSel.Text = msg(169)
            Case "ENGLISH"
                LblMagSel.Text = msg(169)
        End Select
    End Sub
    '*****************************************************************
    Public Sub TextesCaixes()

        ' Keeps the current selection so it can be restored after the list is rebuilt, because
        ' Items.Clear resets SelectedIndex to -1.
        Dim i As Integer

        If CMBSel420.SelectedIndex <> -1 Then
            i = CMBSel420.SelectedIndex
        Else
            i = -1
        End If

        ' Clearing sets SelectedIndex to -1 and raises SelectedIndexChanged, which the handler
        ' ignores by exiting early.
        CMBSel420.Items.Clear()
        ' The order of items added per device type must match, index for index, the branches in
        ' CMBSel420_SelectedIndexChanged and the two Leave handlers. For example, the nine SVP
        ' entries map to indices 0–8 there. An unlisted device type leaves the combo empty.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                CMBSel420.Items.Add(txt(13))
                CMBSel420.Items.Add(txt(5))
                CMBSel420.Items.Add(txt(6))
            Case "SAB"
                CMBSel420.Items.Add(txt(13))
                CMBSel420.Items.Add(txt(7))
            Case "SAC"
                CMBSel420.Items.Add(txt(13))
                CMBSel420.Items.Add(txt(5))
                CMBSel420.Items.Add(txt(6))
            Case "SAD"
                CMBSel420.Items.Add(txt(13))
                CMBSel420.Items.Add(txt(7))
            Case "SAJ"
                CMBSel420.Items.Add(txt(13))
                ' Single-magnitude types select index 0 immediately, which raises the selection
                ' handler and loads the values, and then lock the combo so the choice cannot
                ' change.
                CMBSel420.SelectedIndex = 0
                CMBSel420.Enabled = False
            Case "SNI"
                CMBSel420.Items.Add(txt(2))
                CMBSel420.SelectedIndex = 0
                CMBSel420.Enabled = False
            Case "SVA"
                CMBSel420.Items.Add(txt(4))
                CMBSel420.Items.Add(txt(5))
                CMBSel420.Items.Add(txt(6))
            Case "SVC"
                CMBSel420.Items.Add(txt(4))
                CMBSel420.Items.Add(txt(7))
            Case "SVH"
                CMBSel420.Items.Add(txt(4))
                CMBSel420.Items.Add(txt(5))
                CMBSel420.Items.Add(txt(6))
            Case "SVI"
                CMBSel420.Items.Add(txt(4))
                CMBSel420.Items.Add(txt(7))
            Case "SVO"
                CMBSel420.Items.Add(txt(32))
                CMBSel420.Items.Add(txt(31))
                CMBSel420.Items.Add(txt(30))
                CMBSel420.Items.Add(txt(37))
                CMBSel420.Items.Add(txt(5))
            Case "SVP"
                CMBSel420.Items.Add(txt(32))
                CMBSel420.Items.Add(txt(31))
                CMBSel420.Items.Add(txt(30))
                CMBSel420.Items.Add(txt(33))
                CMBSel420.Items.Add(txt(34))
                CMBSel420.Items.Add(txt(35))
                CMBSel420.Items.Add(txt(37))
                CMBSel420.Items.Add(txt(38))
                CMBSel420.Items.Add(txt(5))
            Case "SHA"
                CMBSel420.Items.Add(txt(14))
                CMBSel420.SelectedIndex = 0
                CMBSel420.Enabled = False
            Case "SHG"
                CMBSel420.Items.Add(txt(15))
                CMBSel420.SelectedIndex = 0
                CMBSel420.Enabled = False
        End Select

        ' Restoring the index raises SelectedIndexChanged again if it differs, reloading the
        ' values. The saved index must be below the new item count, or ComboBox throws
        ' ArgumentOutOfRangeException. This holds when the device type is unchanged between calls.
        If i <> -1 Then CMBSel420.SelectedIndex = i

    End Sub
    '******************************************************************

    Public Function controlValParametre(ByVal ord As Integer) As Boolean

        ' Stays True unless a box covered by ord is rejected.
        Dim ok As Boolean = True

        ' Used for SNI, which has no parameter control here. The limits are the texts of the two
        ' limit labels as formatted by vMin and vMax, and the caption is empty. A True result from
        ' controlNewDades is treated as a rejection.
        If controlNewDades("", TB4mA, LblExtInf.Text, LblExtSup.Text, nDec) = True Then
            ' ord 0 flags both boxes, 1 only TB4mA, and 2 only TB20mA. A rejected box outside ord
            ' keeps its current colours and does not change ok.
            If ord = 1 Or ord = 0 Then
                TB4mA.BackColor = System.Drawing.Color.Red
                TB4mA.ForeColor = Color.White
                ok = False
            End If
        Else
            ' An accepted box is always reset to the default window colours, whatever ord is, so
            ' an earlier red mark is cleared.
            TB4mA.BackColor = System.Drawing.SystemColors.Window
            TB4mA.ForeColor = System.Drawing.SystemColors.WindowText
        End If

        ' The second box is checked even if the first failed, so a call with ord 0 marks both in
        ' one pass.
        If controlNewDades("", TB20mA, LblExtInf.Text, LblExtSup.Text, nDec) = True Then
            If ord = 2 Or ord = 0 Then
                TB20mA.BackColor = System.Drawing.Color.Red
                TB20mA.ForeColor = Color.White
                ok = False
            End If
        Else
            TB20mA.BackColor = System.Drawing.SystemColors.Window
            TB20mA.ForeColor = System.Drawing.SystemColors.WindowText
        End If

        ' False when at least one box covered by ord was rejected.
        Return ok

    End Function
    '***************************************************************

    Public Function controlValParametre(ByVal ucP As uCParam, ByVal ord As Integer) As Boolean

        ' Same result rule as the overload above: True unless a box covered by ord is rejected.
        Dim ok As Boolean = True

        ' The caption is the parameter's title followed by Lbl4mA's text in parentheses. The
        ' limits are ucP's raw vMin and vMax, each divided by General.exp10(ucP.nDec), passed as
        ' numbers rather than label strings. ucP's nDec is used instead of this control's nDec.
        If controlNewDades(ucP.LblTitol.Text & "(" & Lbl4mA.Text & ")", TB4mA, ucP.vMin / General.exp10(ucP.nDec), ucP.vMax / General.exp10(ucP.nDec), ucP.nDec) = True Then
            ' Same ord filter as the label-based overload: only ord 0 or 1 may flag TB4mA.
            If ord = 1 Or ord = 0 Then
                TB4mA.BackColor = System.Drawing.Color.Red
                TB4mA.ForeColor = Color.White
                ok = False
            End If
        Else
            ' An accepted box is reset regardless of ord, clearing a previous red mark.
            TB4mA.BackColor = System.Drawing.SystemColors.Window
            TB4mA.ForeColor = System.Drawing.SystemColors.WindowText
        End If

        ' Same check for TB20mA, with Lbl20mA's text in the caption.
        If controlNewDades(ucP.LblTitol.Text & "(" & Lbl20mA.Text & ")", TB20mA, ucP.vMin / General.exp10(ucP.nDec), ucP.vMax / General.exp10(ucP.nDec), ucP.nDec) = True Then
            ' Only ord 0 or 2 may flag TB20mA.
            If ord = 2 Or ord = 0 Then
                TB20mA.BackColor = System.Drawing.Color.Red
                TB20mA.ForeColor = Color.White
                ok = False
            End If
        Else
            TB20mA.BackColor = System.Drawing.SystemColors.Window
            TB20mA.ForeColor = System.Drawing.SystemColors.WindowText
        End If

        ' False if any box covered by ord was rejected.
        Return ok

    End Function
    '***************************************************************

    Private Sub CMBSel420_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBSel420.SelectedIndexChanged

        ' Index -1 occurs while TextesCaixes clears the list, or when nothing is chosen. There is
        ' nothing to load then.
        If CMBSel420.SelectedIndex = -1 Then Exit Sub

        ' In every branch nDec and cteIng are assigned first, because the v4mA and v20mA setters
        ' scale with cteIng and all four setters format with nDec. Assigning them later would show
        ' values computed with the previous magnitude's settings.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        ' Index 0 maps to UCParam1 together with the form's vI4mA and vI20mA.
                        ' Example: nDec 1 and vMax 2500 make LblExtSup read "250.0".
                        nDec = fSAA(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSAA(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSAA(NodeActiu).vI4mA
                        v20mA = fSAA(NodeActiu).vI20mA
                        vMin = fSAA(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSAA(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSAA(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSAA(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSAA(NodeActiu).vF4mA
                        v20mA = fSAA(NodeActiu).vF20mA
                        vMin = fSAA(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSAA(NodeActiu).UCMTRL1.UCParam2.vMax
                    Case 2
                        nDec = fSAA(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSAA(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSAA(NodeActiu).vCC4mA
                        v20mA = fSAA(NodeActiu).vCC20mA
                        vMin = fSAA(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSAA(NodeActiu).UCMTRL1.UCParam3.vMax
                End Select
            Case "SAB"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSAB(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSAB(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSAB(NodeActiu).vI4mA
                        v20mA = fSAB(NodeActiu).vI20mA
                        vMin = fSAB(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSAB(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSAB(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSAB(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSAB(NodeActiu).vRI4mA
                        v20mA = fSAB(NodeActiu).vRI20mA
                        vMin = fSAB(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSAB(NodeActiu).UCMTRL1.UCParam2.vMax
                End Select
            Case "SAC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSAC(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSAC(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSAC(NodeActiu).vI4mA
                        v20mA = fSAC(NodeActiu).vI20mA
                        vMin = fSAC(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSAC(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSAC(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSAC(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSAC(NodeActiu).vF4mA
                        v20mA = fSAC(NodeActiu).vF20mA
                        vMin = fSAC(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSAC(NodeActiu).UCMTRL1.UCParam2.vMax
                    Case 2
                        nDec = fSAC(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSAC(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSAC(NodeActiu).vCC4mA
                        v20mA = fSAC(NodeActiu).vCC20mA
                        vMin = fSAC(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSAC(NodeActiu).UCMTRL1.UCParam3.vMax
                End Select
            Case "SAD"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSAD(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSAD(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSAD(NodeActiu).vI4mA
                        v20mA = fSAD(NodeActiu).vI20mA
                        vMin = fSAD(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSAD(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSAD(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSAD(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSAD(NodeActiu).vIR4mA
                        v20mA = fSAD(NodeActiu).vIR20mA
                        vMin = fSAD(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSAD(NodeActiu).UCMTRL1.UCParam2.vMax
                End Select
            ' SAJ ignores the index, since its combo holds one locked entry.
            Case "SAJ"
                nDec = fSAJ(NodeActiu).UCMTRL1.UCParam1.nDec
                cteIng = fSAJ(NodeActiu).UCMTRL1.UCParam1.cteIng
                v4mA = fSAJ(NodeActiu).vI4mA
                v20mA = fSAJ(NodeActiu).vI20mA
                vMin = fSAJ(NodeActiu).UCMTRL1.UCParam1.vMin
                vMax = fSAJ(NodeActiu).UCMTRL1.UCParam1.vMax
            ' SNI loads nothing, so the boxes and limit labels keep their previous contents. Its
            ' validation uses the label-based overload.
            Case "SNI"

            Case "SVA"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSVA(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVA(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVA(NodeActiu).vV4mA
                        v20mA = fSVA(NodeActiu).vV20mA
                        vMin = fSVA(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVA(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSVA(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVA(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVA(NodeActiu).vF4mA
                        v20mA = fSVA(NodeActiu).vF20mA
                        vMin = fSVA(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVA(NodeActiu).UCMTRL1.UCParam2.vMax
                    Case 2
                        nDec = fSVA(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSVA(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSVA(NodeActiu).vCC4mA
                        v20mA = fSVA(NodeActiu).vCC20mA
                        vMin = fSVA(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSVA(NodeActiu).UCMTRL1.UCParam3.vMax
                End Select
            Case "SVC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSVC(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVC(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVC(NodeActiu).vV4mA
                        v20mA = fSVC(NodeActiu).vV20mA
                        vMin = fSVC(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVC(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSVC(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVC(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVC(NodeActiu).vR4mA
                        v20mA = fSVC(NodeActiu).vR20mA
                        vMin = fSVC(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVC(NodeActiu).UCMTRL1.UCParam2.vMax
                End Select
            Case "SVH"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSVH(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVH(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVH(NodeActiu).vV4mA
                        v20mA = fSVH(NodeActiu).vV20mA
                        vMin = fSVH(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVH(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSVH(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVH(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVH(NodeActiu).vF4mA
                        v20mA = fSVH(NodeActiu).vF20mA
                        vMin = fSVH(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVH(NodeActiu).UCMTRL1.UCParam2.vMax
                    Case 2
                        nDec = fSVH(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSVH(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSVH(NodeActiu).vCC4mA
                        v20mA = fSVH(NodeActiu).vCC20mA
                        vMin = fSVH(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSVH(NodeActiu).UCMTRL1.UCParam3.vMax
                End Select
            Case "SVI"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        nDec = fSVI(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVI(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVI(NodeActiu).vV4mA
                        v20mA = fSVI(NodeActiu).vV20mA
                        vMin = fSVI(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVI(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 1
                        nDec = fSVI(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVI(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVI(NodeActiu).vR4mA
                        v20mA = fSVI(NodeActiu).vR20mA
                        vMin = fSVI(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVI(NodeActiu).UCMTRL1.UCParam2.vMax
                End Select
            Case "SVO"
                Select Case CMBSel420.SelectedIndex
                    ' For SVO, indices 0–2 share UCParam1 and the vVFF values, index 3 uses
                    ' UCParam3 and index 4 uses UCParam2. The combo order is not the parameter
                    ' order, and the Leave handlers repeat this mapping.
                    Case 0, 1, 2
                        nDec = fSVO(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVO(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVO(NodeActiu).vVFF4mA
                        v20mA = fSVO(NodeActiu).vVFF20mA
                        vMin = fSVO(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVO(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 3
                        nDec = fSVO(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSVO(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSVO(NodeActiu).vDFF4mA
                        v20mA = fSVO(NodeActiu).vDFF20mA
                        vMin = fSVO(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSVO(NodeActiu).UCMTRL1.UCParam3.vMax
                    Case 4
                        nDec = fSVO(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVO(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVO(NodeActiu).vF4mA
                        v20mA = fSVO(NodeActiu).vF20mA
                        vMin = fSVO(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVO(NodeActiu).UCMTRL1.UCParam2.vMax

                End Select
            Case "SVP"
                Select Case CMBSel420.SelectedIndex
                    ' For SVP, 0–2 use UCParam1, 3–5 use UCParam2, 6 uses UCParam4, 7 uses
                    ' UCParam5 and 8 uses UCParam3. This matches the nine SVP items added in
                    ' TextesCaixes.
                    Case 0, 1, 2
                        nDec = fSVP(NodeActiu).UCMTRL1.UCParam1.nDec
                        cteIng = fSVP(NodeActiu).UCMTRL1.UCParam1.cteIng
                        v4mA = fSVP(NodeActiu).vVFF4mA
                        v20mA = fSVP(NodeActiu).vVFF20mA
                        vMin = fSVP(NodeActiu).UCMTRL1.UCParam1.vMin
                        vMax = fSVP(NodeActiu).UCMTRL1.UCParam1.vMax
                    Case 3, 4, 5
                        nDec = fSVP(NodeActiu).UCMTRL1.UCParam2.nDec
                        cteIng = fSVP(NodeActiu).UCMTRL1.UCParam2.cteIng
                        v4mA = fSVP(NodeActiu).vVFN4mA
                        v20mA = fSVP(NodeActiu).vVFN20mA
                        vMin = fSVP(NodeActiu).UCMTRL1.UCParam2.vMin
                        vMax = fSVP(NodeActiu).UCMTRL1.UCParam2.vMax
                    Case 6
                        nDec = fSVP(NodeActiu).UCMTRL1.UCParam4.nDec
                        cteIng = fSVP(NodeActiu).UCMTRL1.UCParam4.cteIng
                        v4mA = fSVP(NodeActiu).vDFF4mA
                        v20mA = fSVP(NodeActiu).vDFF20mA
                        vMin = fSVP(NodeActiu).UCMTRL1.UCParam4.vMin
                        vMax = fSVP(NodeActiu).UCMTRL1.UCParam4.vMax
                    Case 7
                        nDec = fSVP(NodeActiu).UCMTRL1.UCParam5.nDec
                        cteIng = fSVP(NodeActiu).UCMTRL1.UCParam5.cteIng
                        v4mA = fSVP(NodeActiu).vDFN4mA
                        v20mA = fSVP(NodeActiu).vDFN20mA
                        vMin = fSVP(NodeActiu).UCMTRL1.UCParam5.vMin
                        vMax = fSVP(NodeActiu).UCMTRL1.UCParam5.vMax
                    Case 8
                        nDec = fSVP(NodeActiu).UCMTRL1.UCParam3.nDec
                        cteIng = fSVP(NodeActiu).UCMTRL1.UCParam3.cteIng
                        v4mA = fSVP(NodeActiu).vF4mA
                        v20mA = fSVP(NodeActiu).vF20mA
                        vMin = fSVP(NodeActiu).UCMTRL1.UCParam3.vMin
                        vMax = fSVP(NodeActiu).UCMTRL1.UCParam3.vMax
                End Select

            ' SHA and SHG load nothing here, although their Leave branches still validate against
            ' UCParam1.
            Case "SHA"

            Case "SHG"



        End Select

    End Sub
    '**************************************************************************

    Private Sub uC420_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        origFontSize = Me.Font.Size
        ' The fonts are created once, at the original size, and reused by every Enter and Leave
        ' handler instead of being built on each focus change.
        fontNegreta = New Font("VERDANA", origFontSize, FontStyle.Bold)
        fontNormal = New Font("VERDANA", origFontSize, FontStyle.Regular)
    End Sub
    Private Sub TB4mA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB4mA.Enter
        ' Bold marks the box being edited. It is reverted in TB4mA_Leave.
        TB4mA.Font = fontNegreta
    End Sub

    Private Sub TB4mA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB4mA.Leave
        ' The regular font is restored before validation, so the box looks normal even when it is
        ' then painted red.
        TB4mA.Font = fontNormal

        ' Picks the same parameter control that CMBSel420_SelectedIndexChanged used for the
        ' current selection, so the check uses the limits shown. ord 1 means only TB4mA's colours
        ' can change. The returned Boolean is discarded.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                ' For multi-item types, index -1 or an index without a branch skips validation
                ' altogether.
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam2, 1)
                    Case 2
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam3, 1)
                End Select
            Case "SAB"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAB(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSAB(NodeActiu).UCMTRL1.UCParam2, 1)
                End Select
            Case "SAC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam2, 1)
                    Case 2
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam3, 1)
                End Select

            Case "SAD"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAD(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSAD(NodeActiu).UCMTRL1.UCParam2, 1)
                End Select
            Case "SAJ"
                Call controlValParametre(fSAJ(NodeActiu).UCMTRL1.UCParam1, 1)
            Case "SNI"
                ' SNI has no parameter control here, so the limit-label overload is used.
                Call controlValParametre(1)

            Case "SVA"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam2, 1)
                    Case 2
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam3, 1)
                End Select

            Case "SVC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVC(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSVC(NodeActiu).UCMTRL1.UCParam2, 1)
                End Select

            Case "SVH"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam2, 1)
                    Case 2
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam3, 1)
                End Select

            Case "SVI"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVI(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 1
                        Call controlValParametre(fSVI(NodeActiu).UCMTRL1.UCParam2, 1)
                End Select

            Case "SVO"
                Select Case CMBSel420.SelectedIndex
                    Case 0, 1, 2
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 3
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam3, 1)
                    Case 4
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam2, 1)

                End Select

            Case "SVP"
                Select Case CMBSel420.SelectedIndex
                    Case 0, 1, 2
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam1, 1)
                    Case 3, 4, 5
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam2, 1)
                    Case 6
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam4, 1)
                    Case 7
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam5, 1)
                    Case 8
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam3, 1)
                End Select

            Case "SHA"
                ' SHA and SHG always validate against UCParam1, since their combo holds one locked
                ' entry.
                Call controlValParametre(fSHA(NodeActiu).UCMTRL1.UCParam1, 1)
            Case "SHG"
                Call controlValParametre(fSHG(NodeActiu).UCMTRL1.UCParam1, 1)

        End Select

    End Sub

    Private Sub TB20mA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB20mA.Enter
        ' Bold marks TB20mA while it has focus, and TB20mA_Leave reverts it.
        TB20mA.Font = fontNegreta
    End Sub

    Private Sub TB20mA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB20mA.Leave
        ' Mirrors TB4mA_Leave, with the regular font restored before the check.
        TB20mA.Font = fontNormal
        ' Same parameter mapping as TB4mA_Leave, but with ord 2, so only TB20mA can be flagged or
        ' reset to red. TB4mA is re-evaluated but keeps its colours if it is rejected.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam2, 2)
                    Case 2
                        Call controlValParametre(fSAA(NodeActiu).UCMTRL1.UCParam3, 2)
                End Select
            Case "SAB"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAB(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSAB(NodeActiu).UCMTRL1.UCParam2, 2)
                End Select
            Case "SAC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam2, 2)
                    Case 2
                        Call controlValParametre(fSAC(NodeActiu).UCMTRL1.UCParam3, 2)
                End Select

            Case "SAD"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSAD(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSAD(NodeActiu).UCMTRL1.UCParam2, 2)
                End Select

            Case "SAJ"
                Call controlValParametre(fSAJ(NodeActiu).UCMTRL1.UCParam1, 2)
            Case "SNI"
                ' SNI again falls back to the label-based limits, here checking TB20mA.
                Call controlValParametre(2)

            Case "SVA"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam2, 2)
                    Case 2
                        Call controlValParametre(fSVA(NodeActiu).UCMTRL1.UCParam3, 2)
                End Select

            Case "SVC"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVC(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSVC(NodeActiu).UCMTRL1.UCParam2, 2)
                End Select

            Case "SVH"

                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam2, 2)
                    Case 2
                        Call controlValParametre(fSVH(NodeActiu).UCMTRL1.UCParam3, 2)
                End Select

            Case "SVI"
                Select Case CMBSel420.SelectedIndex
                    Case 0
                        Call controlValParametre(fSVI(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 1
                        Call controlValParametre(fSVI(NodeActiu).UCMTRL1.UCParam2, 2)
                End Select

            Case "SVO"
                Select Case CMBSel420.SelectedIndex
                    Case 0, 1, 2
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 3
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam3, 2)
                    Case 4
                        Call controlValParametre(fSVO(NodeActiu).UCMTRL1.UCParam2, 2)

                End Select

            Case "SVP"
                Select Case CMBSel420.SelectedIndex
                    Case 0, 1, 2
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam1, 2)
                    Case 3, 4, 5
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam2, 2)
                    Case 6
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam4, 2)
                    Case 7
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam5, 2)
                    Case 8
                        Call controlValParametre(fSVP(NodeActiu).UCMTRL1.UCParam3, 2)
                End Select

            Case "SHA"
                Call controlValParametre(fSHA(NodeActiu).UCMTRL1.UCParam1, 2)
            Case "SHG"
                Call controlValParametre(fSHG(NodeActiu).UCMTRL1.UCParam1, 2)

        End Select

    End Sub
End Class
