''' <summary>
''' A Windows Forms user control that edits the timing settings of one relay, numbered by nRele, for
''' the device picked by the global NodeActiu: a detection time, a reset time and, for device type
''' "SHA", a start time. Each time has a range combo. Its handler sets the limit labels and the
''' decimal count, recentres the text box between the limits, and passes the matching stored field
''' of the device's record to a shared precision helper. Each mode combo passes its own stored field
''' to another helper. Leaving a text box calls controlValParametre, which colours boxes using the
''' limits and decimals those handlers last set. canviaIdioma and TextesCaixes refill the label and
''' combo texts, and nRele must be assigned before canviaIdioma runs for the title to show it.
''' </summary>
Public Class uCTRL

    '   DEFINICIO VARIABLES PUBLIQUES --------------------------------------------------
    Public nRele As Integer
    '   DEFINICIO VARIABLES PRIVADES ---------------------------------------------------
    Private origFontSize As Single
    '-------------------------------------------------------------------------------------
    '  Dels idiomes. Hi ha textos que són comuns
    '   1-Rele …
    '   2-DET
    '   3-REP
    '   4-ARRANC
    '   5-MODE
    '   6-TEMPS
    '   7-GAMA
    '   8-ACTIVO
    '-------------------------------------------------------------------------------------
    Public nDecD, nDecR, nDecA As Integer
    Public cteIng As Integer = &H2000
    '------------------------------------------------------------------------------------------
    Public Sub canviaIdioma()
        ' Only the three language names below change the labels; any other value of Idioma leaves
        ' every label with its previous text. The three branches assign the same message indexes,
        ' so their results differ only through what msg returns for the current language and
        ' through the length cut applied to msg(67).
        Select Case Idioma
            Case "CATALA"
                ' The relay number is appended with CStr, so nRele must be set before this call.
                ' With nRele = 2 the title is msg(213) followed by "2"; left at its default, it
                ' ends in "0".
                Me.LblTitol.Text = msg(213) & CStr(Me.nRele)
                Me.LblDet.Text = msg(222)
                Me.LblRep.Text = msg(223)
                Me.LblArranc.Text = msg(224)
                ' Both mode labels get the same msg(225) text, and the three time labels below all
                ' get msg(120), so one message serves the detection, reset and start rows alike.
                Me.LblMDet.Text = msg(225)
                Me.LblMRep.Text = msg(225)
                Me.LblAAct.Text = msg(226)
                ' Substring(1, 4) skips the first character and takes the next four, so msg(67)
                ' must be at least five characters long here or an ArgumentOutOfRangeException is
                ' thrown. For a seven-character text it returns characters two to five.
                Me.LblGDet.Text = msg(67).Substring(1, 4)
                Me.LblGRep.Text = msg(67).Substring(1, 4)
                Me.LblGA.Text = msg(67).Substring(1, 4)
                Me.LblTDet.Text = msg(120)
                Me.LblTRep.Text = msg(120)
                Me.LblTA.Text = msg(120)
            Case "ESPAÑOL"
                Me.LblTitol.Text = msg(213) & CStr(Me.nRele)
                Me.LblDet.Text = msg(222)
                Me.LblRep.Text = msg(223)
                Me.LblArranc.Text = msg(224)
                Me.LblMDet.Text = msg(225)
                Me.LblMRep.Text = msg(225)
                Me.LblAAct.Text = msg(226)
                Me.LblGDet.Text = msg(67).Substring(1, 4)
                Me.LblGRep.Text = msg(67).Substring(1, 4)
                Me.LblGA.Text = msg(67).Substring(1, 4)
                Me.LblTDet.Text = msg(120)
                Me.LblTRep.Text = msg(120)
                Me.LblTA.Text = msg(120)
            Case "ENGLISH"
                Me.LblTitol.Text = msg(213) & CStr(Me.nRele)
                Me.LblDet.Text = msg(222)
                Me.LblRep.Text = msg(223)
                Me.LblArranc.Text = msg(224)
                Me.LblMDet.Text = msg(225)
                Me.LblMRep.Text = msg(225)
                Me.LblAAct.Text = msg(226)
                ' The English branch takes five characters instead of four, still skipping the
                ' first, so here msg(67) needs at least six characters.
                Me.LblGDet.Text = msg(67).Substring(1, 5)
                Me.LblGRep.Text = msg(67).Substring(1, 5)
                Me.LblGA.Text = msg(67).Substring(1, 5)
                Me.LblTDet.Text = msg(120)
                Me.LblTRep.Text = msg(120)
                Me.LblTA.Text = msg(120)
        End Select
    End Sub
    '
    Public Sub TextesCaixes()
        'Subrutina de Reajust de les caixes sense borrar. 
        'Llavors no es perden els valors de les caixes
        Dim i As Integer
        'detecció
        If Me.CMBGDet.SelectedIndex <> -1 Then i = Me.CMBGDet.SelectedIndex Else i = -1
        ' The selection was saved just above because Clear leaves the combo with no selected item,
        ' and reading SelectedIndex after Clear would give -1.
        Me.CMBGDet.Items.Clear()
        ' The three items go in this fixed order for every range combo. The range handlers test
        ' index 2, the third item, to switch to one decimal and the wider limits, so reordering
        ' these texts would change which choice gets which limits.
        Me.CMBGDet.Items.Add(txt(25))
        Me.CMBGDet.Items.Add(txt(26))
        Me.CMBGDet.Items.Add(txt(27))
        ' Restoring a saved index moves the selection from none to that index, which raises
        ' SelectedIndexChanged and re-runs CMBGDet_SelectedIndexChanged, so limits, decimals and
        ' the stored time are refreshed too. When nothing was selected before, the combo stays
        ' empty and no handler runs.
        If i <> -1 Then Me.CMBGDet.SelectedIndex = i
        'Reposició
        If Me.CMBGRep.SelectedIndex <> -1 Then i = Me.CMBGRep.SelectedIndex Else i = -1
        Me.CMBGRep.Items.Clear()
        Me.CMBGRep.Items.Add(txt(25))
        Me.CMBGRep.Items.Add(txt(26))
        Me.CMBGRep.Items.Add(txt(27))
        ' Restoring the reset selection re-runs CMBGRep_SelectedIndexChanged in the same way.
        If i <> -1 Then Me.CMBGRep.SelectedIndex = i
        'Gama Arrancada
        If Me.CMBGA.SelectedIndex <> -1 Then i = Me.CMBGA.SelectedIndex Else i = -1
        Me.CMBGA.Items.Clear()
        Me.CMBGA.Items.Add(txt(25))
        Me.CMBGA.Items.Add(txt(26))
        Me.CMBGA.Items.Add(txt(27))
        ' Restoring this index runs CMBGA_SelectedIndexChanged, which reads and writes fSHA at
        ' NodeActiu whatever the active device type is.
        If i <> -1 Then Me.CMBGA.SelectedIndex = i
    End Sub
    '-----------------------------------------------------------------------------------------------
    '   Serveix per avaluar totes les dades, i marca les caixes invàlides.
    '
    '   ORD: És un enter especial que identifica els controls que s'han d'avaluar.
    '           Si és 0, avaluarà tots els possibles
    '           Altrament, només els actius.
    '
    '   1 - TBTDet
    '   2 - TBTRep
    '   3 - TBTA
    '
    '   RETORNA: Un boolea que serveix per indicar en les rutines externes si s'ha detectat algun
    '       error.
    '           TRUE: tot correcte
    '           FALSE: hi ha algun error

    Public Function controlValParametre(Optional ByVal ord As Integer = 0) As Boolean
        'FUNCIO: True: Tot correcte
        'FUNCIO: False: Hi ha algun error
        Dim resposta, valida As Boolean
        ' resposta stays True throughout and is only the value each controlNewDades result is
        ' compared with. A True result from controlNewDades is the case that paints a box red and
        ' counts as an error.
        resposta = True
        ' valida starts True and is only lowered by a failing box whose number matches ord, or by
        ' any failing box when ord is 0. So with ord = 1 and a failing reset box, the function
        ' still returns True.
        valida = True
        ' The first argument joins the title, row and time label texts with spaces. The limits are
        ' the current texts of the limit labels and the decimal count is nDecD, both last set by
        ' CMBGDet_SelectedIndexChanged, so validation follows the range currently chosen.
        If controlNewDades(LblTitol.Text & " " & LblDet.Text & " " & LblTDet.Text, Me.TBTDet, LblExtInfD.Text, LblExtSupD.Text, Me.nDecD) = resposta Then
            ' A failing box is painted and counted only when it is the one named by ord, or when
            ' ord is 0. Otherwise it keeps whatever colours it already had: it is neither turned
            ' red nor reset.
            If ord = 1 Or ord = 0 Then
                Me.TBTDet.BackColor = Color.Red
                Me.TBTDet.ForeColor = Color.White
                valida = False
            End If
        Else
            ' The reset to normal colours is not filtered by ord. Any call, including one made
            ' from another box's Leave handler, clears the red from this box once its value
            ' passes.
            Me.TBTDet.BackColor = SystemColors.Window
            Me.TBTDet.ForeColor = SystemColors.WindowText
        End If
        ' The same test for the reset time, using the reset limit labels and nDecR. A failing
        ' value is marked only for ord 2 or 0.
        If controlNewDades(LblTitol.Text & " " & LblRep.Text & " " & LblTRep.Text, Me.TBTRep, LblExtInfR.Text, LblExtSupR.Text, Me.nDecR) = resposta Then
            If ord = 2 Or ord = 0 Then
                Me.TBTRep.BackColor = Color.Red
                Me.TBTRep.ForeColor = Color.White
                valida = False
            End If
        Else
            Me.TBTRep.BackColor = SystemColors.Window
            Me.TBTRep.ForeColor = SystemColors.WindowText
        End If
        ' The start time box is only checked when Load found device type "SHA". Otherwise TBTA is
        ' neither coloured nor counted, and ord 3 has no effect on the result.
        If arrancAvailable = True Then
            ' Uses the start limit labels and nDecA, which are set by CMBGA_SelectedIndexChanged.
            ' A failing value is marked only for ord 3 or 0.
            If controlNewDades(LblTitol.Text & " " & LblArranc.Text & " " & LblTA.Text, Me.TBTA, LblExtInfA.Text, LblExtSupA.Text, Me.nDecA) = resposta Then
                If ord = 3 Or ord = 0 Then
                    Me.TBTA.BackColor = Color.Red
                    Me.TBTA.ForeColor = Color.White
                    valida = False
                End If
            Else
                ' A passing start box is reset to normal colours whatever ord is, like the other
                ' two boxes.
                Me.TBTA.BackColor = SystemColors.Window
                Me.TBTA.ForeColor = SystemColors.WindowText
            End If
        End If
        ' True means that no box selected by ord failed. The three Leave handlers discard this
        ' value and rely on the colouring alone, so callers that need the overall answer should
        ' pass ord 0.
        Return valida
    End Function

    ''' <summary>
    ''' Starts False and is set only in Load and never reset. It therefore reflects the device type
    ''' that was active when this control loaded, even if NodeActiu later points to another node.
    ''' </summary>
    Public arrancAvailable As Boolean = False

    Private Sub uCTRL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The starting font size is kept so the Enter and Leave handlers can rebuild the text box
        ' fonts at that size, switching only between bold and regular.
        origFontSize = Me.Font.Size
        ' Only device type "SHA" turns on the start time check in controlValParametre.
        If TipusDevice(NodeActiu) = "SHA" Then
            arrancAvailable = True
        End If
    End Sub

    ''' <summary>
    ''' When the detection mode combo changes, the active node's device type and nRele pick which
    ''' record and which of the three vDetRetardada fields go to AnalisiCaixesTDetRi, together with
    ''' the detection range combo, mode combo and text box. A device type not listed below, or nRele
    ''' outside 1 to 3, makes the handler do nothing.
    ''' </summary>
    Private Sub CMBMDet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBMDet.SelectedIndexChanged
        ' The device type is read each time the event fires, so the record used follows the
        ' current NodeActiu, unlike arrancAvailable, which is fixed at load.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                ' nRele selects field R1, R2 or R3 of the same record. Each device type below
                ' repeats this pattern with its own record array indexed by NodeActiu.
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSAA(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSAA(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSAA(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SAB"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSAB(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSAB(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSAB(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SAC"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSAC(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSAC(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSAC(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SAD"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSAD(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSAD(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSAD(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SAJ"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSAJ(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSAJ(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSAJ(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SNI"

                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSNI(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSNI(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSNI(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select

            Case "SVA"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVA(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVA(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVA(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select

            Case "SVC"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVC(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVC(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVC(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SVH"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVH(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVH(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVH(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SVI"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVI(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVI(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVI(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SVO"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVO(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVO(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVO(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SVP"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSVP(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSVP(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSVP(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            ' Device type "SHA" takes the same detection path as the others. What sets it apart in
            ' this control is only the start time row, handled by CMBGA and enabled through
            ' arrancAvailable.
            Case "SHA"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSHA(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSHA(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSHA(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
            Case "SHG"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTDetRi(fSHG(NodeActiu).vDetRetardadaR1, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 2
                        Call AnalisiCaixesTDetRi(fSHG(NodeActiu).vDetRetardadaR2, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                    Case 3
                        Call AnalisiCaixesTDetRi(fSHG(NodeActiu).vDetRetardadaR3, Me.CMBGDet, Me.CMBMDet, Me.TBTDet)
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' When the detection range changes, the limit labels and nDecD are set first, the text box is
    ''' recentred between the limit labels, and then the record's detection time for this relay goes
    ''' through AnalisiPrecissioCaixesTDetRi. Limits and decimals must be in place before
    ''' controlValParametre runs, since it reads them from these labels and from nDecD.
    ''' </summary>
    Private Sub CMBGDet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBGDet.SelectedIndexChanged
        Dim i As Integer
        Dim cad, icad As String
        ' Only index 2 uses one decimal and the wider limits. Indexes 0 and 1, and -1 when the
        ' combo has no selection, all fall to the two-decimal case.
        If Not Me.CMBGDet.SelectedIndex = 2 Then
            ' The limits are written with a comma as the decimal separator, and
            ' controlValParametre passes these label texts to controlNewDades as the bounds.
            Me.LblExtSupD.Text = "99,99"
            Me.LblExtInfD.Text = "0,01"
            ' The lower limit label is widened to 32 * cteWidth for the longer text, or narrowed
            ' to 26 * cteWidth in the other branch. This moves its right edge and so changes where
            ' the text box is centred next.
            Me.LblExtInfD.Size = New Size(32 * cteWidth, Me.LblExtInfD.Size.Height)
            Me.nDecD = 2
        Else
            Me.LblExtSupD.Text = "999,9"
            Me.LblExtInfD.Text = "0,1"
            Me.LblExtInfD.Size = New Size(26 * cteWidth, Me.LblExtInfD.Size.Height)
            Me.nDecD = 1
        End If
        ' Centres the box in the gap between the right edge of the lower limit label and the left
        ' edge of the upper one. Example: lower label at X = 10 with width 32, upper label at X =
        ' 120, box width 50 gives (120 - 42 - 50) / 2 = 14. The division yields a Double that is
        ' rounded when stored into the Integer, with halves going to the even value, so 13.5
        ' becomes 14 and 12.5 becomes 12.
        i = (Me.LblExtSupD.Location.X - (Me.LblExtInfD.Location.X + Me.LblExtInfD.Size.Width) - Me.TBTDet.Size.Width) / 2
        ' Adding the lower label's right edge turns the half-gap into an absolute X: 14 + 42 = 56,
        ' so the box spans 56 to 106 with 14 pixels on each side.
        i = i + (Me.LblExtInfD.Location.X + Me.LblExtInfD.Size.Width)
        ' Only the horizontal position changes; the box keeps its Y.
        Me.TBTDet.Location = New Point(i, Me.TBTDet.Location.Y)
        ' The device type is read into icad once and used for the whole dispatch below; types not
        ' listed leave the record untouched.
        icad = TipusDevice(NodeActiu)
        Select Case icad
            Case "SAA"
                Select Case Me.nRele
                    Case 1
                        ' The stored detection time is copied into cad and handed to the helper
                        ' along with the record's two companion fields, the range combo and the
                        ' text box. cad is then written back, so the record ends up holding
                        ' whatever cad contains after the call.
                        cad = fSAA(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAA(NodeActiu).vTempDetecR1_1, fSAA(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSAA(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSAA(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAA(NodeActiu).vTempDetecR2_1, fSAA(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSAA(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSAA(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAA(NodeActiu).vTempDetecR3_1, fSAA(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSAA(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SAB"
                Select Case Me.nRele
                    Case 1
                        cad = fSAB(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAB(NodeActiu).vTempDetecR1_1, fSAB(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSAB(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSAB(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAB(NodeActiu).vTempDetecR2_1, fSAB(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSAB(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSAB(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAB(NodeActiu).vTempDetecR3_1, fSAB(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSAB(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SAC"
                Select Case Me.nRele
                    Case 1
                        cad = fSAC(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAC(NodeActiu).vTempDetecR1_1, fSAC(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSAC(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSAC(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAC(NodeActiu).vTempDetecR2_1, fSAC(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSAC(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSAC(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAC(NodeActiu).vTempDetecR3_1, fSAC(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSAC(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SAD"
                Select Case Me.nRele
                    Case 1
                        cad = fSAD(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAD(NodeActiu).vTempDetecR1_1, fSAD(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSAD(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSAD(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAD(NodeActiu).vTempDetecR2_1, fSAD(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSAD(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSAD(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAD(NodeActiu).vTempDetecR3_1, fSAD(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSAD(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SAJ"
                Select Case Me.nRele
                    Case 1
                        cad = fSAJ(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAJ(NodeActiu).vTempDetecR1_1, fSAJ(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSAJ(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSAJ(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAJ(NodeActiu).vTempDetecR2_1, fSAJ(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSAJ(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSAJ(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSAJ(NodeActiu).vTempDetecR3_1, fSAJ(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSAJ(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SNI"
                Select Case Me.nRele
                    Case 1
                        cad = fSNI(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSNI(NodeActiu).vTempDetecR1_1, fSNI(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSNI(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSNI(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSNI(NodeActiu).vTempDetecR2_1, fSNI(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSNI(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSNI(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSNI(NodeActiu).vTempDetecR3_1, fSNI(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSNI(NodeActiu).vTempDetecR3 = cad
                End Select

            Case "SVA"
                Select Case Me.nRele
                    Case 1
                        cad = fSVA(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVA(NodeActiu).vTempDetecR1_1, fSVA(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVA(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVA(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVA(NodeActiu).vTempDetecR2_1, fSVA(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVA(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVA(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVA(NodeActiu).vTempDetecR3_1, fSVA(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVA(NodeActiu).vTempDetecR3 = cad
                End Select

            Case "SVC"
                Select Case Me.nRele
                    Case 1
                        cad = fSVC(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVC(NodeActiu).vTempDetecR1_1, fSVC(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVC(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVC(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVC(NodeActiu).vTempDetecR2_1, fSVC(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVC(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVC(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVC(NodeActiu).vTempDetecR3_1, fSVC(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVC(NodeActiu).vTempDetecR3 = cad
                End Select

            Case "SVH"
                Select Case Me.nRele
                    Case 1
                        cad = fSVH(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVH(NodeActiu).vTempDetecR1_1, fSVH(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVH(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVH(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVH(NodeActiu).vTempDetecR2_1, fSVH(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVH(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVH(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVH(NodeActiu).vTempDetecR3_1, fSVH(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVH(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SVI"
                Select Case Me.nRele
                    Case 1
                        cad = fSVI(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVI(NodeActiu).vTempDetecR1_1, fSVI(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVI(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVI(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVI(NodeActiu).vTempDetecR2_1, fSVI(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVI(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVI(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVI(NodeActiu).vTempDetecR3_1, fSVI(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVI(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SVO"
                Select Case Me.nRele
                    Case 1
                        cad = fSVO(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVO(NodeActiu).vTempDetecR1_1, fSVO(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVO(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVO(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVO(NodeActiu).vTempDetecR2_1, fSVO(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVO(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVO(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVO(NodeActiu).vTempDetecR3_1, fSVO(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVO(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SVP"
                Select Case Me.nRele
                    Case 1
                        cad = fSVP(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVP(NodeActiu).vTempDetecR1_1, fSVP(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSVP(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSVP(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVP(NodeActiu).vTempDetecR2_1, fSVP(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSVP(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSVP(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSVP(NodeActiu).vTempDetecR3_1, fSVP(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSVP(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SHA"
                Select Case Me.nRele
                    Case 1
                        cad = fSHA(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHA(NodeActiu).vTempDetecR1_1, fSHA(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSHA(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSHA(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHA(NodeActiu).vTempDetecR2_1, fSHA(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSHA(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSHA(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHA(NodeActiu).vTempDetecR3_1, fSHA(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSHA(NodeActiu).vTempDetecR3 = cad
                End Select
            Case "SHG"
                Select Case Me.nRele
                    Case 1
                        cad = fSHG(NodeActiu).vTempDetecR1
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHG(NodeActiu).vTempDetecR1_1, fSHG(NodeActiu).vTempDetecR1_2, Me.CMBGDet, Me.TBTDet)
                        fSHG(NodeActiu).vTempDetecR1 = cad
                    Case 2
                        cad = fSHG(NodeActiu).vTempDetecR2
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHG(NodeActiu).vTempDetecR2_1, fSHG(NodeActiu).vTempDetecR2_2, Me.CMBGDet, Me.TBTDet)
                        fSHG(NodeActiu).vTempDetecR2 = cad
                    Case 3
                        cad = fSHG(NodeActiu).vTempDetecR3
                        Call AnalisiPrecissioCaixesTDetRi(cad, fSHG(NodeActiu).vTempDetecR3_1, fSHG(NodeActiu).vTempDetecR3_2, Me.CMBGDet, Me.TBTDet)
                        fSHG(NodeActiu).vTempDetecR3 = cad
                End Select
        End Select
    End Sub

    '   REPOSICIO -----------------------------------------------------------------------------------
    Private Sub CMBMRep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBMRep.SelectedIndexChanged
        ' The reset counterpart of the detection mode handler: the same device type and nRele
        ' dispatch picks a vRepRetardada field and passes it to AnalisiCaixesTRepRi with the reset
        ' combos and text box. Unknown types or relay numbers do nothing.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSAA(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSAA(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSAA(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SAB"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSAB(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSAB(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSAB(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SAC"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSAC(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSAC(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSAC(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SAD"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSAD(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSAD(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSAD(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SAJ"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSAJ(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSAJ(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSAJ(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SNI"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSNI(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSNI(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSNI(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select

            Case "SVA"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVA(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVA(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVA(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select

            Case "SVC"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVC(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVC(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVC(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select

            Case "SVH"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVH(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVH(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVH(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SVI"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVI(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVI(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVI(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SVO"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVO(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVO(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVO(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SVP"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSVP(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSVP(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSVP(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SHA"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSHA(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSHA(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSHA(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
            Case "SHG"
                Select Case Me.nRele
                    Case 1
                        Call AnalisiCaixesTRepRi(fSHG(NodeActiu).vRepRetardadaR1, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 2
                        Call AnalisiCaixesTRepRi(fSHG(NodeActiu).vRepRetardadaR2, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                    Case 3
                        Call AnalisiCaixesTRepRi(fSHG(NodeActiu).vRepRetardadaR3, Me.CMBGRep, Me.CMBMRep, Me.TBTRep)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Applies the detection range handler's steps to the reset row. LblExtSupR, LblExtInfR and
    ''' nDecR change with the index, TBTRep is recentred, and the stored reset time goes through
    ''' AnalisiPrecissioCaixesTRepRi and is written back.
    ''' </summary>
    Private Sub CMBGRep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBGRep.SelectedIndexChanged
        Dim i, itip As Integer
        Dim cad, icad As String
        ' Index 2 again selects one decimal with limits 0,1 to 999,9. Every other index, including
        ' -1, gives two decimals with 0,01 to 99,99.
        If Not Me.CMBGRep.SelectedIndex = 2 Then
            Me.LblExtSupR.Text = "99,99"
            Me.LblExtInfR.Text = "0,01"
            ' The reset lower limit label is resized the same way, to 32 or 26 times cteWidth,
            ' before the recentring below uses its width.
            Me.LblExtInfR.Size = New Size(32 * cteWidth, Me.LblExtInfR.Size.Height)
            Me.nDecR = 2
        Else
            Me.LblExtSupR.Text = "999,9"
            Me.LblExtInfR.Text = "0,1"
            Me.LblExtInfR.Size = New Size(26 * cteWidth, Me.LblExtInfR.Size.Height)
            Me.nDecR = 1
        End If
        ' Same centring rule as for the detection box. With the lower label at X = 10 narrowed to
        ' width 26, the upper label at X = 120 and box width 50, the gap is 120 - 36 - 50 = 34,
        ' half is 17, and the box lands at X = 53.
        i = (Me.LblExtSupR.Location.X - (Me.LblExtInfR.Location.X + Me.LblExtInfR.Size.Width) - Me.TBTRep.Size.Width) / 2
        i = i + (Me.LblExtInfR.Location.X + Me.LblExtInfR.Size.Width)
        Me.TBTRep.Location = New Point(i, Me.TBTRep.Location.Y)
        icad = TipusDevice(NodeActiu)
        Select Case icad
            Case "SAA"
                Select Case Me.nRele
                    Case 1
                        ' Copy out, call the helper, copy back, as in the detection handler. Here
                        ' the record fields are vTempRepos with their _1 and _2 companions.
                        cad = fSAA(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAA(NodeActiu).vTempReposR1_1, fSAA(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSAA(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSAA(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAA(NodeActiu).vTempReposR2_1, fSAA(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSAA(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSAA(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAA(NodeActiu).vTempReposR3_1, fSAA(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSAA(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SAB"
                Select Case Me.nRele
                    Case 1
                        cad = fSAB(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAB(NodeActiu).vTempReposR1_1, fSAB(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSAB(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSAB(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAB(NodeActiu).vTempReposR2_1, fSAB(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSAB(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSAB(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAB(NodeActiu).vTempReposR3_1, fSAB(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSAB(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SAC"
                Select Case Me.nRele
                    Case 1
                        cad = fSAC(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAC(NodeActiu).vTempReposR1_1, fSAC(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSAC(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSAC(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAC(NodeActiu).vTempReposR2_1, fSAC(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSAC(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSAC(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAC(NodeActiu).vTempReposR3_1, fSAC(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSAC(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SAD"
                Select Case Me.nRele
                    Case 1
                        cad = fSAD(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAD(NodeActiu).vTempReposR1_1, fSAD(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSAD(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSAD(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAD(NodeActiu).vTempReposR2_1, fSAD(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSAD(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSAD(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAD(NodeActiu).vTempReposR3_1, fSAD(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSAD(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SAJ"
                Select Case Me.nRele
                    Case 1
                        cad = fSAJ(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAJ(NodeActiu).vTempReposR1_1, fSAJ(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSAJ(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSAJ(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAJ(NodeActiu).vTempReposR2_1, fSAJ(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSAJ(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSAJ(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSAJ(NodeActiu).vTempReposR3_1, fSAJ(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSAJ(NodeActiu).vTempReposR3 = cad
                End Select

            Case "SNI"
                Select Case Me.nRele
                    Case 1
                        cad = fSNI(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSNI(NodeActiu).vTempReposR1_1, fSNI(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSNI(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSNI(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSNI(NodeActiu).vTempReposR2_1, fSNI(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSNI(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSNI(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSNI(NodeActiu).vTempReposR3_1, fSNI(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSNI(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SVA"
                Select Case Me.nRele
                    Case 1
                        cad = fSVA(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVA(NodeActiu).vTempReposR1_1, fSVA(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVA(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVA(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVA(NodeActiu).vTempReposR2_1, fSVA(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVA(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVA(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVA(NodeActiu).vTempReposR3_1, fSVA(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVA(NodeActiu).vTempReposR3 = cad
                End Select

            Case "SVC"
                Select Case Me.nRele
                    Case 1
                        cad = fSVC(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVC(NodeActiu).vTempReposR1_1, fSVC(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVC(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVC(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVC(NodeActiu).vTempReposR2_1, fSVC(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVC(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVC(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVC(NodeActiu).vTempReposR3_1, fSVC(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVC(NodeActiu).vTempReposR3 = cad
                End Select

            Case "SVH"
                Select Case Me.nRele
                    Case 1
                        cad = fSVH(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVH(NodeActiu).vTempReposR1_1, fSVH(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVH(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVH(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVH(NodeActiu).vTempReposR2_1, fSVH(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVH(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVH(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVH(NodeActiu).vTempReposR3_1, fSVH(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVH(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SVI"
                Select Case Me.nRele
                    Case 1
                        cad = fSVI(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVI(NodeActiu).vTempReposR1_1, fSVI(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVI(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVI(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVI(NodeActiu).vTempReposR2_1, fSVI(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVI(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVI(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVI(NodeActiu).vTempReposR3_1, fSVI(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVI(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SVO"
                Select Case Me.nRele
                    Case 1
                        cad = fSVO(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVO(NodeActiu).vTempReposR1_1, fSVO(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVO(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVO(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVO(NodeActiu).vTempReposR2_1, fSVO(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVO(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVO(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVO(NodeActiu).vTempReposR3_1, fSVO(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVO(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SVP"
                Select Case Me.nRele
                    Case 1
                        cad = fSVP(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVP(NodeActiu).vTempReposR1_1, fSVP(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSVP(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSVP(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVP(NodeActiu).vTempReposR2_1, fSVP(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSVP(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSVP(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSVP(NodeActiu).vTempReposR3_1, fSVP(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSVP(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SHA"
                Select Case Me.nRele
                    Case 1
                        cad = fSHA(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHA(NodeActiu).vTempReposR1_1, fSHA(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSHA(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSHA(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHA(NodeActiu).vTempReposR2_1, fSHA(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSHA(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSHA(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHA(NodeActiu).vTempReposR3_1, fSHA(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSHA(NodeActiu).vTempReposR3 = cad
                End Select
            Case "SHG"
                Select Case Me.nRele
                    Case 1
                        cad = fSHG(NodeActiu).vTempReposR1
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHG(NodeActiu).vTempReposR1_1, fSHG(NodeActiu).vTempReposR1_2, Me.CMBGRep, Me.TBTRep)
                        fSHG(NodeActiu).vTempReposR1 = cad
                    Case 2
                        cad = fSHG(NodeActiu).vTempReposR2
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHG(NodeActiu).vTempReposR2_1, fSHG(NodeActiu).vTempReposR2_2, Me.CMBGRep, Me.TBTRep)
                        fSHG(NodeActiu).vTempReposR2 = cad
                    Case 3
                        cad = fSHG(NodeActiu).vTempReposR3
                        Call AnalisiPrecissioCaixesTRepRi(cad, fSHG(NodeActiu).vTempReposR3_1, fSHG(NodeActiu).vTempReposR3_2, Me.CMBGRep, Me.TBTRep)
                        fSHG(NodeActiu).vTempReposR3 = cad
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The start time range handler uses the same limits, decimals and centring as the other two,
    ''' but has no device type dispatch. The record is always taken from fSHA at NodeActiu.
    ''' </summary>
    Private Sub CMBGA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBGA.SelectedIndexChanged
        Dim cad As String
        Dim i, itip As Integer
        ' Index 2 sets nDecA to 1 and the limits to 0,1 and 999,9. Any other index sets nDecA to 2
        ' and the limits to 0,01 and 99,99.
        If Not Me.CMBGA.SelectedIndex = 2 Then
            Me.LblExtSupA.Text = "99,99"
            Me.LblExtInfA.Text = "0,01"
            Me.LblExtInfA.Size = New Size(32 * cteWidth, Me.LblExtInfA.Size.Height)
            Me.nDecA = 2
        Else
            Me.LblExtSupA.Text = "999,9"
            Me.LblExtInfA.Text = "0,1"
            Me.LblExtInfA.Size = New Size(26 * cteWidth, Me.LblExtInfA.Size.Height)
            Me.nDecA = 1
        End If
        ' Centres TBTA between LblExtInfA and LblExtSupA by the same half-gap rule, rounding the
        ' Double result into the Integer.
        i = (Me.LblExtSupA.Location.X - (Me.LblExtInfA.Location.X + Me.LblExtInfA.Size.Width) - Me.TBTA.Size.Width) / 2
        i = i + (Me.LblExtInfA.Location.X + Me.LblExtInfA.Size.Width)
        Me.TBTA.Location = New Point(i, Me.TBTA.Location.Y)
        'El tipus de device només pot ser el 112
        Select Case Me.nRele
            ' nRele picks the vTempPM field and its two companions. Values other than 1 to 3 leave
            ' the record untouched.
            Case 1
                ' The stored start time is copied to cad, passed to AnalisiPrecissioCaixesTARi
                ' with CMBGA and TBTA, and written back afterwards.
                cad = fSHA(NodeActiu).vTempPMR1
                Call AnalisiPrecissioCaixesTARi(cad, fSHA(NodeActiu).vTempPMR1_1, fSHA(NodeActiu).vTempPMR1_2, Me.CMBGA, Me.TBTA)
                fSHA(NodeActiu).vTempPMR1 = cad
            Case 2
                cad = fSHA(NodeActiu).vTempPMR2
                Call AnalisiPrecissioCaixesTARi(cad, fSHA(NodeActiu).vTempPMR2_1, fSHA(NodeActiu).vTempPMR2_2, Me.CMBGA, Me.TBTA)
                fSHA(NodeActiu).vTempPMR2 = cad
            Case 3
                cad = fSHA(NodeActiu).vTempPMR3
                Call AnalisiPrecissioCaixesTARi(cad, fSHA(NodeActiu).vTempPMR3_1, fSHA(NodeActiu).vTempPMR3_2, Me.CMBGA, Me.TBTA)
                fSHA(NodeActiu).vTempPMR3 = cad
        End Select

    End Sub
    '   ACTIVACIO ARRANCADA. ------------------------------------------------------------------
    Private Sub CBAAct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAAct.CheckedChanged
        ' The check box only enables or disables the start range combo and text box. Their
        ' contents, their colours and the value stored in fSHA stay as they are.
        Me.CMBGA.Enabled = Me.CBAAct.Checked
        Me.TBTA.Enabled = Me.CBAAct.Checked
    End Sub
    '   DETECCIÓ ARRANCARDA --------------------------------------------------------------------
    Private Sub TBTA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTA.Enter
        'Serveix per ressaltar les caixes de text només quan s'hi entra
        Me.TBTA.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Leaving the start box restores the regular font and validates with ord 3. Only TBTA can be
    ''' turned red here, while any other box that now passes is reset to normal colours.
    ''' </summary>
    Private Sub TBTA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTA.Leave
        ' A new Font is built at origFontSize each time, replacing the bold face set on Enter.
        Me.TBTA.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Regular)
        ' When arrancAvailable is False, ord 3 marks nothing, and this call only clears the
        ' colours of the detection and reset boxes if they pass.
        Call controlValParametre(3)
        'Valida caixa de text
    End Sub
    '   REPOSICIÓ ------------------------------------------------------------------------------
    Private Sub TBTRep_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTRep.Enter
        'Serveix per ressaltar les caixes de text només quan s'hi entra
        Me.TBTRep.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Same as the start box, with ord 2: only TBTRep can be painted red on leaving it.
    ''' </summary>
    Private Sub TBTRep_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTRep.Leave
        Me.TBTRep.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Regular)
        Call controlValParametre(2)
        'Valida caixa de text
    End Sub

    '   DETECCIÓ -------------------------------------------------------------------------------

    Private Sub TBTDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTDet.Enter
        'Serveix per ressaltar les caixes de text només quan s'hi entra
        Me.TBTDet.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' With ord 1 only TBTDet can be marked. The result is ignored, so nothing holds focus in the
    ''' box when its value fails; the red colour is the only signal.
    ''' </summary>
    Private Sub TBTDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTDet.Leave
        Me.TBTDet.Font = New System.Drawing.Font("VERDANA", Me.origFontSize, FontStyle.Regular)
        Call controlValParametre(1)
        'Valida caixa de text
    End Sub

    ''' <summary>
    ''' Range combo. Each form's AplicaValors chooses the range by setting Text, and the range
    ''' handler then writes the stored time into the box, also when the range stays the same.
    ''' </summary>
    Friend Class CaixaRang
        Inherits System.Windows.Forms.ComboBox

        ''' <summary>
        ''' Only the setter adds behaviour; reading returns the base combo text unchanged.
        ''' </summary>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                ' The index is captured before the base setter runs, because setting the text can
                ' change the selection.
                Dim idx As Integer = SelectedIndex
                ' When the new text selects a different item, the base combo raises
                ' SelectedIndexChanged by itself.
                MyBase.Text = value
                ' If the index is the same after the set, including -1 before and after, the event
                ' is raised by hand so the range handler still runs. Example: with item 1
                ' selected, setting Text to item 1's text leaves the index at 1, so
                ' OnSelectedIndexChanged is called here once. Setting item 2's text changes the
                ' index and the base raises the event, so it is not raised a second time.
                If SelectedIndex = idx Then OnSelectedIndexChanged(EventArgs.Empty)
            End Set
        End Property
    End Class

End Class
