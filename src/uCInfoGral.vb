''' <summary>
''' Drives the general-information panel for the device that NodeActiu selects. The device type in
''' TipusDevice decides which captions, drop-down lists and input boxes are used, and edits made
''' here are pushed into the per-node objects (fSAA, fSAC, fSAD, fSAJ, fSNI, fSHG) that own the
''' parameter panels, display and interface lists. carregaUserControl sets visibility and layout,
''' canviaIdioma sets the captions and TextesCaixes fills the lists. The combo-box change handlers
''' then cascade, because refilling or reselecting one list raises the next handler.
''' controlValParametre checks and colours the boxes, and the Leave handlers call it before acting;
''' TBInf1_Leave re-expresses every shown limit when the scale value changes.
''' </summary>
Public Class uCInfoGral

    ''' <summary>
    ''' Font size read at Load. Every Enter and Leave handler builds its Verdana font from this
    ''' value, so it stays 0 until the Load event has run, and those handlers need Load to have
    ''' happened first.
    ''' </summary>
    Dim origFontSize As Single

    ''' <summary>
    ''' Stores the control's own font size once, so switching the boxes between bold and regular
    ''' never changes their size.
    ''' </summary>
    Private Sub uCInfoGral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        origFontSize = Me.Font.Size

    End Sub

#Region "Canvis Idioma"
    ''' <summary>
    ''' Sets the panel captions from the msg table for the active node's device type. The first
    ''' block covers captions every type shows. The second covers only the captions of the controls
    ''' that carregaUserControl makes visible for that type, so the two methods must agree on which
    ''' label belongs to which device.
    ''' </summary>
    Public Sub canviaIdioma()

        ' The description box takes its text from Idiomes.MissatgeDescriptiu for every device type
        ' and every language, before any branch is chosen.
        Me.TxtBDescripcio.Text = Idiomes.MissatgeDescriptiu

        ' All three language branches read the same msg indices, so the language actually shown
        ' follows from what msg holds. An Idioma value other than these three strings leaves the
        ' four captions as they were.
        Select Case Idioma
            Case "CATALA"
                Me.LblTitol.Text = msg(184)
                Me.LblDescripcio.Text = msg(185)
                Me.etVersio.Text = msg(186)
                Me.etNode.Text = msg(187)
            Case "ESPAÑOL"
                Me.LblTitol.Text = msg(184)
                Me.LblDescripcio.Text = msg(185)
                Me.etVersio.Text = msg(186)
                Me.etNode.Text = msg(187)
            Case "ENGLISH"
                Me.LblTitol.Text = msg(184)
                Me.LblDescripcio.Text = msg(185)
                Me.etVersio.Text = msg(186)
                Me.etNode.Text = msg(187)
        End Select

        ' Visual Basic does not fall through from an empty Case to the next one. A type listed
        ' alone with no statements, such as SVI or SHA below, therefore gets none of the captions
        ' set for the type after it. A type not listed at all, such as SAB, keeps its captions
        ' too.
        Select Case TipusDevice(NodeActiu)
            Case "SVA", "SVO", "SVP", "SVH"
                Select Case Idioma
                    Case "CATALA"
                        Me.CBInf7.Text = msg(188)
                    Case "ESPAÑOL"
                        Me.CBInf7.Text = msg(188)
                    Case "ENGLISH"
                        Me.CBInf7.Text = msg(188)
                End Select
            Case "SAA"
                ' SAA captions are set only for the three ranges 1A, 5A and A25 named here.
                ' carregaUserControl shows the same SAA controls when esGama is above 1, so the
                ' two tests read different arrays for the same node.
                If Gama(NodeActiu) = "1A" Or Gama(NodeActiu) = "5A" Or Gama(NodeActiu) = "A25" Then
                    Select Case Idioma
                        Case "CATALA"
                            Me.LblInf1.Text = msg(190)
                            Me.LblInf2.Text = msg(194)
                            Me.LblCmbInf4.Text = msg(192)
                        Case "ESPAÑOL"
                            Me.LblInf1.Text = msg(190)
                            Me.LblInf2.Text = msg(194)
                            Me.LblCmbInf4.Text = msg(192)
                        Case "ENGLISH"
                            Me.LblInf1.Text = msg(190)
                            Me.LblInf2.Text = msg(194)
                            Me.LblCmbInf4.Text = msg(192)
                    End Select
                End If
            Case "SAC"
                ' For SAC the caption of LblCmbInf5 is set outside the language switch, so it is
                ' applied even when Idioma holds none of the three listed languages. SAD below
                ' does the same with the same index.
                Me.LblCmbInf5.Text = msg(195)
                Select Case Idioma
                    Case "CATALA"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                    Case "ESPAÑOL"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                    Case "ENGLISH"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                End Select
            ' SNI gives the same labels different texts from the other types. LblInf1 takes
            ' msg(189) here against msg(190) for SAA, SAC and SAD, and LblCmbInf4 takes msg(191)
            ' against msg(192). Matching label positions therefore do not carry matching texts
            ' across types.
            Case "SNI"
                Select Case Idioma
                    Case "CATALA"
                        Me.LblInf1.Text = msg(189)
                        Me.LblInf2.Text = msg(190)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ESPAÑOL"
                        Me.LblInf1.Text = msg(189)
                        Me.LblInf2.Text = msg(190)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ENGLISH"
                        Me.LblInf1.Text = msg(189)
                        Me.LblInf2.Text = msg(190)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                End Select
            ' SVI has no statements, so its captions are not touched; it does not share the SAJ
            ' branch that follows.
            Case "SVI"
            ' SAJ is the only type here that also names LblInf3, the label of the third box that
            ' controlValParametre checks under ord 4 and that TBInf3_Leave acts on.
            Case "SAJ"
                Select Case Idioma
                    Case "CATALA"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblInf3.Text = msg(196)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ESPAÑOL"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblInf3.Text = msg(196)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ENGLISH"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblInf3.Text = msg(196)
                        Me.LblCmbInf4.Text = msg(191)
                        Me.LblCmbInf5.Text = msg(192)
                End Select
            ' SHA is an empty case of its own and receives nothing; only SHG sets the two combo
            ' captions.
            Case "SHA"
            Case "SHG"
                Select Case Idioma
                    Case "CATALA"
                        Me.LblCmbInf4.Text = msg(193)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ESPAÑOL"
                        Me.LblCmbInf4.Text = msg(193)
                        Me.LblCmbInf5.Text = msg(192)
                    Case "ENGLISH"
                        Me.LblCmbInf4.Text = msg(193)
                        Me.LblCmbInf5.Text = msg(192)
                End Select
            ' SAD also names LblCmbInf6, which carregaUserControl shows only when the firmware
            ' version reaches the vLimitFW_SAD limit. The caption is set regardless of the
            ' version.
            Case "SAD"
                Me.LblCmbInf5.Text = msg(195)
                Select Case Idioma
                    Case "CATALA"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                        Me.LblCmbInf6.Text = msg(191)
                    Case "ESPAÑOL"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                        Me.LblCmbInf6.Text = msg(191)
                    Case "ENGLISH"
                        Me.LblInf1.Text = msg(190)
                        Me.LblInf2.Text = msg(194)
                        Me.LblCmbInf4.Text = msg(192)
                        Me.LblCmbInf6.Text = msg(191)
                End Select
        End Select

    End Sub
#End Region

#Region "Caixes"
    ''' <summary>
    ''' Refills the drop-down lists for the active device type while trying to keep the user's
    ''' current choice. Each list follows the same steps: remember SelectedIndex, clear, add the
    ''' entries, then put the remembered index back. The index is restored by position only, so the
    ''' entries must keep the same order between calls for a saved choice to keep meaning the same
    ''' unit.
    ''' </summary>
    Public Sub TextesCaixes()

        ' Holds the remembered SelectedIndex of whichever list is being rebuilt. A value of -1
        ' means there was no choice, and then nothing is reselected after the refill.
        Dim aux As Integer

        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                If Gama(NodeActiu) = "1A" Or Gama(NodeActiu) = "5A" Or Gama(NodeActiu) = "A25" Then
                    ' Clearing leaves the selection at -1, which every SelectedIndexChanged
                    ' handler below ignores. Setting the remembered index afterwards raises the
                    ' handler again, so refilling a list also reruns the updates that follow a
                    ' choice, such as the unit titles on the parameter panels.
                    If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                    CMBInf4.Items.Clear()
                    CMBInf4.Items.Add(txt(47)) ' Litres
                    CMBInf4.Items.Add(txt(56)) ' m3
                    If aux <> -1 Then CMBInf4.SelectedIndex = aux
                End If
            Case "SAB"
            Case "SAC"
                ' SAC gets three entries in CMBInf4 and a fixed list of three millivolt texts in
                ' CMBInf5. The two lists are rebuilt independently, each with its own remembered
                ' index.
                If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                CMBInf4.Items.Clear()
                CMBInf4.Items.Add(txt(48)) ' m
                CMBInf4.Items.Add(txt(47)) ' Litres
                CMBInf4.Items.Add(txt(56)) ' m3
                If aux <> -1 Then CMBInf4.SelectedIndex = aux
                If CMBInf5.SelectedIndex <> -1 Then aux = CMBInf5.SelectedIndex Else aux = -1
                CMBInf5.Items.Clear()
                CMBInf5.Items.Add("100mV")
                CMBInf5.Items.Add("60mV")
                CMBInf5.Items.Add("50mV")
                If aux <> -1 Then CMBInf5.SelectedIndex = aux
            Case "SAD"
                ' The first three characters of the node's version text are compared with the
                ' vLimitFW_SAD limit, so Versio must hold at least three characters. Below the
                ' limit CMBInf4 gets these three entries. At or above it, CMBInf4 is not touched
                ' here and CMBInf6 is filled instead.
                If Versio(NodeActiu).Substring(0, 3) < vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                    If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                    CMBInf4.Items.Clear()
                    CMBInf4.Items.Add(txt(59))
                    CMBInf4.Items.Add(txt(57))
                    CMBInf4.Items.Add(txt(58))
                    If aux <> -1 Then CMBInf4.SelectedIndex = aux
                End If

                ' CMBInf5 is rebuilt for SAD whatever the version, with the same three millivolt
                ' entries as SAC.
                If CMBInf5.SelectedIndex <> -1 Then aux = CMBInf5.SelectedIndex Else aux = -1
                CMBInf5.Items.Clear()
                CMBInf5.Items.Add("100mV")
                CMBInf5.Items.Add("60mV")
                CMBInf5.Items.Add("50mV")
                If aux <> -1 Then CMBInf5.SelectedIndex = aux

                ' This is the reverse of the test above: CMBInf6 gets entries only for versions at
                ' or above the limit, which matches the visibility set in carregaUserControl.
                If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                    If CMBInf6.SelectedIndex <> -1 Then aux = CMBInf6.SelectedIndex Else aux = -1
                    CMBInf6.Items.Clear()
                    CMBInf6.Items.Add(txt(13)) ' mg/m3
                    CMBInf6.Items.Add(txt(4)) ' N/m2
                    ' When CMBInf6 had a choice, setting it back raises
                    ' CMBInf6_SelectedIndexChanged. That handler clears CMBInf5 again, fills it
                    ' with the entries for the chosen magnitude and selects its first entry,
                    ' replacing the millivolt list set above. The entries txt(13) and txt(4) are
                    ' the same texts that handler writes into the second row of CMBPantalla.
                    If aux <> -1 Then CMBInf6.SelectedIndex = aux
                End If

            Case "SAJ"
                ' The position of each SAJ entry is what CMBInf4_SelectedIndexChanged switches on.
                ' Positions 0 to 7 here are cases 0 to 7 there, and the text each case adds to
                ' CMBPantalla is the one added here at that position; for example, position 6 is
                ' txt(5) in both.
                If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                CMBInf4.Items.Clear()
                CMBInf4.Items.Add(txt(9)) ' %Fs
                CMBInf4.Items.Add(txt(10)) ' Cstes Ing
                CMBInf4.Items.Add(txt(11)) ' Valor Dir
                CMBInf4.Items.Add(txt(12)) ' Temperatura
                CMBInf4.Items.Add(txt(4))
                CMBInf4.Items.Add(txt(13))
                CMBInf4.Items.Add(txt(5)) ' m3/h
                CMBInf4.Items.Add(txt(2)) ' %Aire
                ' Two more entries depend on the version reaching the vLimitTROM_SAJ limits with
                ' last argument 2 and 3. When both are met, the list has ten entries and positions
                ' 8 and 9 hold txt(16) and txt(15). These are the texts that cases 8 and 9 of
                ' CMBInf4_SelectedIndexChanged add to CMBPantalla.
                If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 2) Then CMBInf4.Items.Add(txt(16))
                If Versio(NodeActiu).Substring(0, 3) >= vLimitTROM_SAJ(tDevice(NodeActiu), nGama(NodeActiu), 3) Then CMBInf4.Items.Add(txt(15))
                ' A remembered index can be put back only if it lies within the new list, and
                ' positions 8 and 9 exist only when the version adds them.
                If aux <> -1 Then CMBInf4.SelectedIndex = aux
            Case "SNI"
                ' SNI keeps just the first two SAJ entries, in the same order, so its cases 0 and
                ' 1 in CMBInf4_SelectedIndexChanged read them the same way.
                If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                CMBInf4.Items.Clear()
                CMBInf4.Items.Add(txt(9)) ' %Fs
                CMBInf4.Items.Add(txt(10)) ' Cstes Ing
                If aux <> -1 Then CMBInf4.SelectedIndex = aux
            ' These types have no list in this panel. The separate empty Case lines do not fall
            ' through, so SHA in particular does not share the SHG lists below.
            Case "SVA", "SVC", "SVH"
            Case "SVI", "SVO", "SVP"
            Case "SHA"
            Case "SHG"
                ' SHG gets two fixed frequency and speed pairs in CMBInf4 and three speed units in
                ' CMBInf5. Once both lists hold a choice, the change handlers call calculaCteIng
                ' on the node's fSHG entry.
                If CMBInf4.SelectedIndex <> -1 Then aux = CMBInf4.SelectedIndex Else aux = -1
                CMBInf4.Items.Clear()
                CMBInf4.Items.Add("100Hz - 40m/s")
                CMBInf4.Items.Add("210Hz - 55m/s")
                If aux <> -1 Then CMBInf4.SelectedIndex = aux

                If CMBInf5.SelectedIndex <> -1 Then aux = CMBInf5.SelectedIndex Else aux = -1
                CMBInf5.Items.Clear()
                CMBInf5.Items.Add("m/s")
                CMBInf5.Items.Add("Km/h")
                CMBInf5.Items.Add("mph")
                If aux <> -1 Then CMBInf5.SelectedIndex = aux

        End Select
    End Sub
#End Region


#Region "Càrrega Inicial"
    ''' <summary>
    ''' Shows the boxes, labels and check box that the active node's device type uses. For the SVA,
    ''' SVO, SVP and SVH check box and for SNI, it also places them vertically in the space between
    ''' the node box and the description label. Nothing here sets Visible to False, so the method
    ''' only adds to what is already shown.
    ''' </summary>
    Public Sub carregaUserControl()
        Dim altP As Integer
        Dim alt2 As Integer
        Dim ampP As Integer = Me.Size.Width
        Dim aheight As Integer

        ' alt2 is the Y of the bottom edge of txtNode, the top of the free band used for layout.
        alt2 = Me.txtNode.Location.Y + Me.txtNode.Size.Height

        ' aheight is the height of that band, from the bottom of txtNode down to the top of
        ' LblDescripcio. The positions below assume the label sits lower than the node box.
        aheight = Me.LblDescripcio.Location.Y - alt2

        Select Case TipusDevice(NodeActiu)
            Case "SVA", "SVO", "SVP", "SVH"
                ' Centres CBInf7 in the band. With txtNode at Y 40 and 20 high, alt2 is 60; with
                ' LblDescripcio at Y 200, aheight is 140. For a check box 17 high, 60 + 70 - 8.5
                ' gives 121.5, which Visual Basic rounds to the even 122 when storing into the
                ' Integer.
                altP = alt2 + (aheight / 2) - (CBInf7.Size.Height / 2)
                Me.CBInf7.Location = New Point(Me.CBInf7.Location.X, altP)
                Me.CBInf7.Visible = True
            Case "SAA"
                ' SAA shows its boxes only when esGama for the node is above 1; otherwise this
                ' method makes none of the SAA boxes visible.
                If esGama(NodeActiu) > 1 Then
                    ' Posem visible els controls oportuns
                    Me.LblInf1.Visible = True
                    Me.TBInf1.Visible = True
                    Me.LblInf2.Visible = True
                    Me.TBInf2.Visible = True
                    Me.LblCmbInf4.Visible = True
                    Me.CMBInf4.Visible = True
                End If
            Case "SAC"
                ' Posem visible els controls oportuns
                Me.LblInf1.Visible = True
                Me.TBInf1.Visible = True
                Me.LblInf2.Visible = True
                Me.TBInf2.Visible = True
                Me.LblCmbInf4.Visible = True
                Me.CMBInf4.Visible = True
                Me.LblCmbInf5.Visible = True
                Me.CMBInf5.Visible = True
            ' SNI is the only type whose boxes are both shown and repositioned; the other types
            ' keep the Y positions their controls already have.
            Case "SNI"
                ' Posem visible els controls oportuns
                Me.LblInf1.Visible = True
                Me.TBInf1.Visible = True
                Me.LblInf2.Visible = True
                Me.TBInf2.Visible = True
                Me.LblCmbInf4.Visible = True
                Me.CMBInf4.Visible = True
                Me.LblCmbInf5.Visible = True
                Me.CMBInf5.Visible = True

                ' Calculem posicions
                Dim m1 As Integer = (aheight / 8) - (Me.TBInf1.Size.Height / 2)
                ' Each offset starts from the previous one, which already had half a height taken
                ' off, so the half heights add up. With aheight 160 and every box 20 high: m1 = 20
                ' - 10 = 10, m2 = 10 + 40 - 10 = 40, m3 = 40 + 40 - 10 = 70 and m4 = 70 + 40 - 10
                ' = 100. That spaces the rows 30 apart below alt2.
                Dim m2 As Integer = (m1 + (aheight / 4)) - (Me.TBInf2.Size.Height / 2)
                Dim m3 As Integer = (m2 + (aheight / 4)) - (Me.CMBInf4.Size.Height / 2)
                Dim m4 As Integer = (m3 + (aheight / 4)) - (Me.CMBInf5.Size.Height / 2)

                ' Each label is moved to the same Y as its box and keeps its own X, so each pair
                ' stays on one row. The offsets are relative to the band, hence the added alt2.
                Me.LblInf1.Location = New Point(Me.LblInf1.Location.X, m1 + alt2)
                Me.TBInf1.Location = New Point(Me.TBInf1.Location.X, m1 + alt2)
                Me.LblInf2.Location = New Point(Me.LblInf2.Location.X, m2 + alt2)
                Me.TBInf2.Location = New Point(Me.TBInf2.Location.X, m2 + alt2)
                Me.LblCmbInf4.Location = New Point(Me.LblCmbInf4.Location.X, m3 + alt2)
                Me.CMBInf4.Location = New Point(Me.CMBInf4.Location.X, m3 + alt2)
                Me.LblCmbInf5.Location = New Point(Me.LblCmbInf5.Location.X, m4 + alt2)
                Me.CMBInf5.Location = New Point(Me.CMBInf5.Location.X, m4 + alt2)

            Case "SAB"
            Case "SAD"
                ' Posem visible els controls oportuns
                Me.LblInf1.Visible = True
                Me.TBInf1.Visible = True
                Me.LblInf2.Visible = True
                Me.TBInf2.Visible = True
                Me.LblCmbInf4.Visible = True
                Me.CMBInf4.Visible = True
                Me.LblCmbInf5.Visible = True
                Me.CMBInf5.Visible = True
                ' SAD shows the same four pairs as SAC, and shows the CMBInf6 pair only for
                ' versions at or above the vLimitFW_SAD limit. TextesCaixes uses the same test to
                ' decide whether to fill CMBInf6.
                If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                    Me.LblCmbInf6.Visible = True
                    Me.CMBInf6.Visible = True
                End If
            ' SAJ shows three boxes and both lists, the only type that uses TBInf3.
            Case "SAJ"
                ' Posem visible els controls oportuns
                Me.LblInf1.Visible = True
                Me.TBInf1.Visible = True
                Me.LblInf2.Visible = True
                Me.TBInf2.Visible = True
                Me.LblInf3.Visible = True
                Me.TBInf3.Visible = True
                Me.LblCmbInf4.Visible = True
                Me.CMBInf4.Visible = True
                Me.LblCmbInf5.Visible = True
                Me.CMBInf5.Visible = True

            ' SHA has no statements; only SHG shows the two lists.
            Case "SHA"
            Case "SHG"
                Me.LblCmbInf4.Visible = True
                Me.CMBInf4.Visible = True
                Me.LblCmbInf5.Visible = True
                Me.CMBInf5.Visible = True

        End Select

    End Sub
#End Region

#Region "Control paràmetres"
    ''' <summary>
    ''' Checks the boxes in use for the active device type and colours them: a failing box turns red
    ''' with white text, and a passing one gets the system window colours back. ord picks which box
    ''' may be reddened and make the result False: 1 the node box, 2 TBInf1, 3 TBInf2, 4 TBInf3, 0
    ''' all of them. TBInf1_Leave and TBInf3_Leave read the result as a gate. TBInf2_Leave and
    ''' txtNode_Leave call it only for the colours and side effects.
    ''' </summary>
    Public Function controlValParametre(ByVal ord As Integer) As Boolean ' Fitxa Pag. 88
        ' Starts as True and is set False only by a failing box that ord selects; a failure in a
        ' box outside ord leaves the result untouched.
        controlValParametre = True
        ' The node bounds are 1 to 31. A node inside them is then checked against the other
        ' slots by nNodeRepetit, and either fault turns the box red.
        If controlNewDades(etNode.Text, txtNode, "1", "31", 0) = True OrElse nNodeRepetit(Me.etNode.Text, Me.txtNode) = True Then ' Fitxa Pag. 91
            ' With ord 1 from txtNode_Leave, the other boxes are still checked below. A failing
            ' TBInf1 is left as it was, neither reddened nor counted, while a passing one is
            ' returned to normal colours.
            If ord = 1 Or ord = 0 Then
                Me.txtNode.BackColor = Color.Red
                Me.txtNode.ForeColor = Color.White
                controlValParametre = False
            End If
        Else
            ' Resetting the colours does not depend on ord, so leaving any box can clear the red
            ' left on another box that has since been corrected.
            Me.txtNode.BackColor = SystemColors.Window
            Me.txtNode.ForeColor = SystemColors.WindowText
        End If

        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                ' Same esGama test as carregaUserControl, so only the SAA boxes that method shows
                ' are checked.
                If esGama(NodeActiu) > 1 Then
                    ' TBInf1 is held to 1 to 9999 for SAA, SAC, SAD and SAJ. TBInf1_Leave relies
                    ' on this check passing before it converts the text.
                    If controlNewDades(LblInf1.Text, TBInf1, "1", "9999", 0) = True Then
                        If ord = 2 Or ord = 0 Then
                            Me.TBInf1.BackColor = Color.Red
                            Me.TBInf1.ForeColor = Color.White
                            controlValParametre = False
                        End If
                    Else
                        Me.TBInf1.BackColor = SystemColors.Window
                        Me.TBInf1.ForeColor = SystemColors.WindowText
                    End If
                    ' TBInf2 is held to 0 to 9999, with 2 as the last argument where TBInf1 uses
                    ' 0.
                    If controlNewDades(LblInf2.Text, TBInf2, "0", "9999", 2) = True Then
                        If ord = 3 Or ord = 0 Then
                            Me.TBInf2.BackColor = Color.Red
                            Me.TBInf2.ForeColor = Color.White
                            controlValParametre = False
                        End If
                    Else
                        Me.TBInf2.BackColor = SystemColors.Window
                        Me.TBInf2.ForeColor = SystemColors.WindowText
                        ' The offset keeps a sign in front, as AplicaValors shows it, since every reader takes
                        ' its first character as the sign.
                        If Not (Me.TBInf2.Text.StartsWith("+") Or Me.TBInf2.Text.StartsWith("-")) Then Me.TBInf2.Text = "+" & Me.TBInf2.Text
                    End If
                End If
            ' SAC and SAD share one set of checks, identical to the SAA checks apart from the
            ' esGama test.
            Case "SAC", "SAD"
                If controlNewDades(LblInf1.Text, TBInf1, "1", "9999", 0) = True Then
                    If ord = 2 Or ord = 0 Then
                        Me.TBInf1.BackColor = Color.Red
                        Me.TBInf1.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf1.BackColor = SystemColors.Window
                    Me.TBInf1.ForeColor = SystemColors.WindowText
                End If
                If controlNewDades(LblInf2.Text, TBInf2, "0", "9999", 2) = True Then
                    If ord = 3 Or ord = 0 Then
                        Me.TBInf2.BackColor = Color.Red
                        Me.TBInf2.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf2.BackColor = SystemColors.Window
                    Me.TBInf2.ForeColor = SystemColors.WindowText
                    ' For example, 12.5 becomes +12.5 and -3 stays -3. This runs whenever TBInf2
                    ' passes, whatever ord is, so the call from TBInf1_Leave also adds the sign
                    ' before that handler splits it off.
                    If Not (Me.TBInf2.Text.StartsWith("+") Or Me.TBInf2.Text.StartsWith("-")) Then Me.TBInf2.Text = "+" & Me.TBInf2.Text
                End If
            ' SAJ adds a third box, TBInf3, checked from 0 to 9999 and reported under ord 4.
            Case "SAJ"
                If controlNewDades(LblInf1.Text, TBInf1, "1", "9999", 0) = True Then
                    If ord = 2 Or ord = 0 Then
                        Me.TBInf1.BackColor = Color.Red
                        Me.TBInf1.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf1.BackColor = SystemColors.Window
                    Me.TBInf1.ForeColor = SystemColors.WindowText
                End If
                If controlNewDades(LblInf2.Text, TBInf2, "0", "9999", 2) = True Then
                    If ord = 3 Or ord = 0 Then
                        Me.TBInf2.BackColor = Color.Red
                        Me.TBInf2.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf2.BackColor = SystemColors.Window
                    Me.TBInf2.ForeColor = SystemColors.WindowText
                    If Not (Me.TBInf2.Text.StartsWith("+") Or Me.TBInf2.Text.StartsWith("-")) Then Me.TBInf2.Text = "+" & Me.TBInf2.Text
                End If
                If controlNewDades(LblInf3.Text, TBInf3, "0", "9999", 0) = True Then
                    If ord = 4 Or ord = 0 Then
                        Me.TBInf3.BackColor = Color.Red
                        Me.TBInf3.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf3.BackColor = SystemColors.Window
                    Me.TBInf3.ForeColor = SystemColors.WindowText
                End If
            Case "SNI"
                ' SNI takes TBInf1 from 1 to 80, and TBInf1_Leave compares the same value with 6
                ' to choose whether the module panel is shown. TBInf2 runs from 1 to 9999 and gets
                ' no sign for SNI.
                If controlNewDades(LblInf1.Text, TBInf1, "1", 80, 0) = True Then
                    If ord = 2 Or ord = 0 Then
                        Me.TBInf1.BackColor = Color.Red
                        Me.TBInf1.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf1.BackColor = SystemColors.Window
                    Me.TBInf1.ForeColor = SystemColors.WindowText
                End If
                If controlNewDades(LblInf2.Text, TBInf2, "1", "9999", 0) = True Then
                    If ord = 3 Or ord = 0 Then
                        Me.TBInf2.BackColor = Color.Red
                        Me.TBInf2.ForeColor = Color.White
                        controlValParametre = False
                    End If
                Else
                    Me.TBInf2.BackColor = SystemColors.Window
                    Me.TBInf2.ForeColor = SystemColors.WindowText
                End If
            ' The remaining types have no extra boxes, so only the node box is checked for them.
            Case "SVI"
            Case "SAB"
            Case "SVA", "SVC", "SVH", "SVO", "SVP", "SHA"
            Case "SHG"
        End Select

    End Function
#End Region


#Region "Canvis paràmetres"

    ''' <summary>
    ''' Reacts to a new choice in CMBInf4 by updating what depends on it in the node's own object.
    ''' For SAA, SAC and SAD it sets the unit in the titles of the three parameter panels and the
    ''' display. For SAJ and SNI it rebuilds the interface list and the CMBInf5 units, and for SHG
    ''' it runs the constant calculation. A selection of -1, as left by a clear in TextesCaixes, is
    ''' ignored.
    ''' </summary>
    Private Sub CMBInf4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBInf4.SelectedIndexChanged

        ' aux keeps the CMBPantalla selection across its rebuild for SAJ and SNI.
        Dim aux As Integer
        ' Ver holds the trimmed version text, chosen by fPresent, for the SNI version check.
        Dim Ver As String

        ' If com es controla el Index
        If CMBInf4.SelectedIndex = -1 Then Exit Sub

        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                ' Titles become msg(75) followed by the chosen entry in brackets with no space,
                ' for example msg(75)(m3) when the m3 entry is chosen.
                fSAA(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                fSAA(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                fSAA(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                ' The display's LblUnit01 shows the chosen entry alone, without the msg(75)
                ' prefix.
                fSAA(NodeActiu).UCDisplay.LblUnit01.Text = CMBInf4.SelectedItem
                Exit Sub
            Case "SAB"
                Exit Sub
                '-------------------------------------------------------------------------
            Case "SAC"
                fSAC(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                fSAC(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                fSAC(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                fSAC(NodeActiu).UCDisplay.LblUnit01.Text = CMBInf4.SelectedItem
                Exit Sub
            Case "SAD"
                ' From the vLimitFW_SAD version on, SAD titles use the magnitude chosen in CMBInf6
                ' instead of msg(75), and LblMag01 on the display shows that magnitude. Nothing is
                ' written until CMBInf6 has a choice. Below that version, the titles follow the
                ' SAA pattern.
                If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SAD(tDevice(NodeActiu), nGama(NodeActiu), 1) Then
                    If CMBInf6.SelectedIndex <> -1 Then
                        fSAD(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = CMBInf6.Text & "(" & CMBInf4.SelectedItem & ")"
                        fSAD(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = CMBInf6.Text & "(" & CMBInf4.SelectedItem & ")"
                        fSAD(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = CMBInf6.Text & "(" & CMBInf4.SelectedItem & ")"
                        fSAD(NodeActiu).UCDisplay.LblMag01.Text = CMBInf6.Text
                    End If
                Else
                    fSAD(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                    fSAD(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                    fSAD(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = msg(75) & "(" & CMBInf4.SelectedItem & ")"
                End If
                ' LblUnit01 is updated for SAD in both version ranges, even when the titles were
                ' skipped for lack of a CMBInf6 choice.
                fSAD(NodeActiu).UCDisplay.LblUnit01.Text = CMBInf4.SelectedItem
                '-------------------------------------------------------------------------
            Case "SVA", "SVC", "SVH", "SVI", "SVO", "SVP", "SHA"
                Exit Sub
            Case "SHG"
                ' calculaCteIng needs both SHG lists chosen, so it is called here only if CMBInf5
                ' already has a choice. CMBInf5_SelectedIndexChanged makes the reverse test, so
                ' whichever list is chosen second starts the calculation.
                If Not (CMBInf5.SelectedIndex = -1) Then fSHG(NodeActiu).calculaCteIng()
            Case "SAJ"
                ' Saves the current CMBPantalla choice so it can be put back after the list is
                ' rebuilt for the new magnitude.
                aux = fSAJ(NodeActiu).UCInterf.CMBPantalla.SelectedIndex

                ' CMBPantalla is rebuilt as three entries: txt(0), the entry for the chosen
                ' magnitude, and msg(75) at the end. Positions 0 and 2 therefore keep their texts
                ' and only position 1 changes.
                fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Clear()
                fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(0))

                ' CMBInf5 is emptied before its units are added; the clear leaves its selection at
                ' -1, which CMBInf5_SelectedIndexChanged ignores.
                CMBInf5.Items.Clear()

                ' Each case sets three things for one magnitude: the unit entries of CMBInf5, the
                ' middle entry of CMBPantalla and the magnitude label LblMag01. For example,
                ' position 6 gives CMBInf5 the entries txt(49) and txt(50), CMBPantalla the entry
                ' txt(5) and LblMag01 the text msg(76).
                Select Case CMBInf4.SelectedIndex
                    Case 0
                        CMBInf5.Items.Add(txt(51))
                        CMBInf5.Items.Add(txt(52))
                        CMBInf5.Items.Add(txt(53))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(9))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(70)
                    Case 1
                        CMBInf5.Items.Add(txt(54))
                        CMBInf5.Items.Add(txt(55))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(10))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(71)
                    Case 2
                        CMBInf5.Items.Add(txt(40))
                        CMBInf5.Items.Add(txt(41))
                        CMBInf5.Items.Add(txt(42))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(11))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(72)
                    Case 3
                        CMBInf5.Items.Add(txt(43))
                        CMBInf5.Items.Add(txt(44))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(12))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(73)
                    Case 4
                        CMBInf5.Items.Add(txt(45))
                        CMBInf5.Items.Add(txt(46))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(4))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(74)
                    Case 5
                        CMBInf5.Items.Add(txt(57))
                        CMBInf5.Items.Add(txt(59))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(13))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(75)
                    Case 6
                        CMBInf5.Items.Add(txt(49))
                        CMBInf5.Items.Add(txt(50))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(5))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(76)
                    ' Case 7 has a single unit, the literal percent sign.
                    Case 7
                        CMBInf5.Items.Add("%")
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(2))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(82)


                    ' Cases 8 and 9 are reached only when TextesCaixes added the version-dependent
                    ' entries. Case 8 offers five units and case 9 the literal m/s and km/h.
                    Case 8
                        CMBInf5.Items.Add(txt(62))
                        CMBInf5.Items.Add(txt(63))
                        CMBInf5.Items.Add(txt(64))
                        CMBInf5.Items.Add(txt(65))
                        CMBInf5.Items.Add(txt(66))
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(16))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(83)
                    Case 9
                        CMBInf5.Items.Add("m/s")
                        CMBInf5.Items.Add("km/h")
                        fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(15))
                        fSAJ(NodeActiu).UCDisplay.LblMag01.Text = msg(81)

                End Select

                ' An index outside 0 to 9 adds no middle entry, leaving CMBPantalla with two
                ' entries.
                fSAJ(NodeActiu).UCInterf.CMBPantalla.Items.Add(msg(75))

                ' The saved choice is restored by position. With the three-entry list it lands on
                ' the same slot, though position 1 may now hold a different magnitude text.
                If Not (aux = -1) Then fSAJ(NodeActiu).UCInterf.CMBPantalla.SelectedIndex = aux

                ' Selecting the first unit raises CMBInf5_SelectedIndexChanged. That handler
                ' writes the titles of the three SAJ panels as the CMBInf4 text followed by this
                ' unit in brackets, and sets LblUnit01; this is how a magnitude change reaches the
                ' panels.
                CMBInf5.SelectedIndex = 0

            Case "SNI"
                ' SNI rebuilds CMBPantalla as four entries: txt(0), txt(1), txt(2) and the entry
                ' for the chosen magnitude. The saved position is restored afterwards.
                aux = fSNI(NodeActiu).UCInterf.CMBPantalla.SelectedIndex

                fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Clear()

                fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(0))
                fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(1))
                fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(2))

                CMBInf5.Items.Clear()

                ' Only two magnitudes exist for SNI, matching the two entries TextesCaixes puts in
                ' CMBInf4. Their units are the same as in SAJ cases 0 and 1.
                Select Case CMBInf4.SelectedIndex
                    Case 0
                        CMBInf5.Items.Add(txt(51))
                        CMBInf5.Items.Add(txt(52))
                        CMBInf5.Items.Add(txt(53))
                        fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(9))
                    Case 1
                        CMBInf5.Items.Add(txt(54))
                        CMBInf5.Items.Add(txt(55))
                        fSNI(NodeActiu).UCInterf.CMBPantalla.Items.Add(txt(10))

                End Select

                If Not (aux = -1) Then fSNI(NodeActiu).UCInterf.CMBPantalla.SelectedIndex = aux

                ' Selecting the first unit raises CMBInf5_SelectedIndexChanged, which can set
                ' LblUnit03 before LblMag03 is set below.
                CMBInf5.SelectedIndex = 0
                ' When fPresent is 1, 2 or 3 the version comes from versioDevice, otherwise from
                ' Versio. Either is trimmed before its first three characters are compared, so
                ' leading spaces do not shift the comparison, but at least three characters must
                ' remain.
                Select Case fPresent(NodeActiu)
                    Case 1, 2, 3
                        Ver = Trim(versioDevice(NodeActiu))
                    Case Else
                        Ver = Trim(Versio(NodeActiu))
                End Select
                ' LblMag03 on the display shows the magnitude only from the vLimitFW_SNI version
                ' on; for older versions it is left unchanged.
                If Ver.Substring(0, 3) >= vLimitFW_SNI(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    fSNI(NodeActiu).UCDisplay.LblMag03.Text = CMBInf4.Text
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Reacts to a new unit in CMBInf5 by writing it into the titles and display of the node's
    ''' object for SAJ, SNI and SHG. SAC and SAD have their own empty cases and are left alone.
    ''' </summary>
    Private Sub CMBInf5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBInf5.SelectedIndexChanged
        Dim Ver As String

        ' If com es controla el Index
        If CMBInf5.SelectedIndex = -1 Then Exit Sub
        Select Case TipusDevice(NodeActiu)
            Case "SAA", "SAB", "SHA", "SVA", "SVC", "SVO", "SVP", "SVH"
                Exit Sub
            Case "SAC"
            Case "SAD"
            Case "SAJ"
                ' The SAJ titles need both a magnitude and a unit, so they are written only when
                ' CMBInf4 has a choice. LblUnit01 is set from the unit alone either way.
                If Not CMBInf4.SelectedIndex = -1 Then
                    fSAJ(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = CMBInf4.Text & "(" & CMBInf5.Text & ")"
                    fSAJ(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = CMBInf4.Text & "(" & CMBInf5.Text & ")"
                    fSAJ(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = CMBInf4.Text & "(" & CMBInf5.Text & ")"
                End If
                fSAJ(NodeActiu).UCDisplay.LblUnit01.Text = CMBInf5.Text
            Case "SNI"
                ' Uses the same version source and limit as CMBInf4_SelectedIndexChanged, so
                ' LblUnit03 and LblMag03 are either both shown or both left unchanged.
                Select Case fPresent(NodeActiu)
                    Case 1, 2, 3
                        Ver = Trim(versioDevice(NodeActiu))
                    Case Else
                        Ver = Trim(Versio(NodeActiu))
                End Select

                If Ver.Substring(0, 3) >= vLimitFW_SNI(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    fSNI(NodeActiu).UCDisplay.LblUnit03.Text = CMBInf5.Text
                End If
            Case "SHG"
                ' SHG titles use msg(81) with the chosen speed unit in brackets, for example
                ' msg(81)(Km/h) when Km/h is chosen.
                fSHG(NodeActiu).UCMTRL1.UCParam1.LblTitol.Text = msg(81) & "(" & CMBInf5.Text & ")"
                fSHG(NodeActiu).UCMTRL2.UCParam1.LblTitol.Text = msg(81) & "(" & CMBInf5.Text & ")"
                fSHG(NodeActiu).UCMTRL3.UCParam1.LblTitol.Text = msg(81) & "(" & CMBInf5.Text & ")"
                fSHG(NodeActiu).UCDisplay.LblUnit01.Text = CMBInf5.Text
                ' This mirrors the test in CMBInf4_SelectedIndexChanged: the constant is
                ' calculated only once both lists have a choice.
                If Not CMBInf4.SelectedIndex = -1 Then fSHG(NodeActiu).calculaCteIng()
        End Select
    End Sub

    ''' <summary>
    ''' For SAD, a change of magnitude in CMBInf6 replaces the unit list of CMBInf5. It also renames
    ''' the second entry of the node's CMBPantalla to the same magnitude text that TextesCaixes put
    ''' in CMBInf6.
    ''' </summary>
    Private Sub CMBInf6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBInf6.SelectedIndexChanged
        If CMBInf6.SelectedIndex = -1 Then Exit Sub
        Dim aux As Integer
        Select Case TipusDevice(NodeActiu)
            Case "SAD"
                ' Clearing CMBInf5 first leaves its selection at -1, which
                ' CMBInf5_SelectedIndexChanged ignores. For SAD that handler does nothing even
                ' once a unit is selected.
                Me.CMBInf5.Items.Clear()
                Select Case CMBInf6.SelectedIndex
                    Case 0
                        Me.CMBInf5.Items.Add(txt(59))
                        Me.CMBInf5.Items.Add(txt(57))
                        Me.CMBInf5.Items.Add(txt(58))
                        ' Items.Item(1) replaces the entry at position 1 in place, so CMBPantalla
                        ' must already hold at least two entries.
                        fSAD(NodeActiu).UCInterf.CMBPantalla.Items.Item(1) = txt(13)
                    Case 1
                        Me.CMBInf5.Items.Add(txt(68))
                        Me.CMBInf5.Items.Add(txt(67))
                        fSAD(NodeActiu).UCInterf.CMBPantalla.Items.Item(1) = txt(4)
                End Select
                ' The first unit is selected at once, so CMBInf5 always has a choice after a
                ' magnitude change. This also happens when TextesCaixes restores CMBInf6.
                CMBInf5.SelectedIndex = 0
        End Select
    End Sub

#End Region

#Region "Canvis Textbox - Entres - Canvis de Paràmetres"
    Private Sub CBInf7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBInf7.CheckedChanged

    End Sub

#Region "dades Instalação - Passo 1"
    ''' <summary>
    ''' Bold while the box has focus; TBInf1_Leave sets it back to regular at the same stored size.
    ''' </summary>
    Private Sub TBInf1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf1.Enter
        Me.TBInf1.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Applies a valid TBInf1 value to the node's object when the box loses focus. For SNI the
    ''' value is a module count. For the other four types it is a scale value packed into two bytes.
    ''' If those bytes differ from the stored vFE1 and vFE2, a new cteIng and nDecCI are derived
    ''' from them. Every panel limit, TBInf2 and the 4 mA and 20 mA boxes are then rewritten with
    ''' the new values, and one message follows.
    ''' </summary>
    Private Sub TBInf1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf1.Leave
        Dim vFE1_aux As Integer
        Dim vFE2_aux As Integer
        Dim nDec_aux As Integer
        Dim aux1 As Integer
        Dim aux2 As Integer
        Dim aux As String
        Dim CteIng_aux As Integer
        Dim codi As String
        Dim negativo As Boolean
        Dim vFE12_aux As Integer
        Dim vFE22_aux As Integer
        Dim nDec2_aux As Integer
        Dim cteIng2_aux As Integer
        Dim codi2 As String
        Dim aux_str As String
        ' =================================================================================================
        ' =================================================================================================
        ' Treiem el On Leave
        Me.TBInf1.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Regular)

        ' controlValParametre(2) can redden only TBInf1, but it also re-checks the other boxes and
        ' adds a sign to a valid TBInf2; the conversion below strips that sign off again. An
        ' invalid TBInf1 stops the handler with nothing stored.
        If controlValParametre(2) = False Then Exit Sub

        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                ' The box text is turned back into a number with 1, 1 and 0 as the conversion
                ' arguments. NumTo2Bytes then splits it into the two values compared with the
                ' node's vFE1 and vFE2.
                aux = General.DesferValorsVisualitzacio(Me.TBInf1.Text, 1, 1, 0)
                Call General.NumTo2Bytes(aux, vFE1_aux, vFE2_aux)
                ' Leaving the box without changing the value, or with a new text that gives the
                ' same two values, does nothing further: no limits are rewritten and no message is
                ' shown.
                If Not (vFE1_aux = fSAA(NodeActiu).vFE1 And vFE2_aux = fSAA(NodeActiu).vFE2) Then

                    ' The two values are grouped with vFE2 first, and the grouped code alone
                    ' decides the new constant and decimal count.
                    codi = General.AgrupaHexValues(vFE2_aux, vFE1_aux)

                    CteIng_aux = General.FE2CteIng_AC(codi)
                    nDec_aux = General.FE2ndec(codi)

                    fSAA(NodeActiu).vFE1 = vFE1_aux
                    fSAA(NodeActiu).vFE2 = vFE2_aux

                    ' selExtremsSegonsGama receives the new decimal count and constant before the
                    ' conversions, while the node's cteIng and nDecCI still hold the old ones.
                    fSAA(NodeActiu).selExtremsSegonsGama(nDec_aux, CteIng_aux)


                    ' When es420 is set and CMBSel420 is at its first entry, the 4 mA and 20 mA
                    ' boxes are rewritten from the stored vI4mA and vI20mA using the first
                    ' parameter panel.
                    If es420(NodeActiu) Then
                        If fSAA(NodeActiu).UC420.CMBSel420.SelectedIndex = 0 Then
                            fSAA(NodeActiu).UC420.TB4mA.Text = General.AdaptaValorsVisualitzacio(fSAA(NodeActiu).vI4mA, fSAA(NodeActiu).UCMTRL1.UCParam1)
                            fSAA(NodeActiu).UC420.TB20mA.Text = General.AdaptaValorsVisualitzacio(fSAA(NodeActiu).vI20mA, fSAA(NodeActiu).UCMTRL1.UCParam1)
                        End If
                    End If


                    ' =================================================================================================
                    ' =================================================================================================
                    ' AGAFEM LA FLECHA I EL PERILL
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Limit Detectable) => en codi de visualització
                    negativo = False
                    ' TBInf2 keeps its sign outside the conversion. The first character is noted
                    ' as negative or not and dropped, only the magnitude is converted, and then a
                    ' + or - is put back in front.
                    If Me.TBInf2.Text.Substring(0, 1) = "-" Then negativo = True
                    aux = Me.TBInf2.Text.Substring(1)
                    ' Converting back uses the node's old cteIng and nDecCI, which are still in
                    ' place at this point.
                    aux = General.DesferValorsVisualitzacio(aux, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    ' TBInf2 is written through the two-argument form of
                    ' AdaptaValorsVisualitzacio, which takes the first parameter panel; the panel
                    ' limits below pass the new constant and decimal count directly.
                    Me.TBInf2.Text = General.AdaptaValorsVisualitzacio(codi, fSAA(NodeActiu).UCMTRL1.UCParam1)
                    If negativo = True Then
                        Me.TBInf2.Text = "-" & Me.TBInf2.Text
                    Else
                        Me.TBInf2.Text = "+" & Me.TBInf2.Text
                    End If
                    ' =================================================================================================
                    ' Constant ingeniería (per Permés)        => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    ' Each limit makes the same round trip: its text is read back to a number with
                    ' the old cteIng and nDecCI, packed and regrouped, and shown again with
                    ' CteIng_aux and nDec_aux. The same 16384 is passed on both sides, so only the
                    ' constant and decimal count change between reading and writing.
                    fSAA(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Mínim Rang)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit mínim Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Mínim rang)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' AGAFEM LA CUA I EL PERILL
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' AGAFEM LA REGLETA
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAA(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text, fSAA(NodeActiu).cteIng, 16384, fSAA(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAA(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' cteIng and nDecCI are replaced only after all twelve panel limits are
                    ' converted. Storing them earlier would make the later conversions read and
                    ' write with the same constant, leaving those limits unchanged.
                    fSAA(NodeActiu).cteIng = CteIng_aux
                    fSAA(NodeActiu).nDecCI = nDec_aux

                    ' A single message is shown after all the updates, and only when the value
                    ' really changed.
                    MsgBox(msg(133))
                End If


            ' SAC repeats the SAA steps with fSAC, including FE2CteIng_AC, the 4 mA and 20 mA
            ' refresh and the sign handling of TBInf2.
            Case "SAC"
                aux = General.DesferValorsVisualitzacio(Me.TBInf1.Text, 1, 1, 0)
                Call General.NumTo2Bytes(aux, vFE1_aux, vFE2_aux)
                If Not (vFE1_aux = fSAC(NodeActiu).vFE1 And vFE2_aux = fSAC(NodeActiu).vFE2) Then

                    codi = General.AgrupaHexValues(vFE2_aux, vFE1_aux)

                    CteIng_aux = General.FE2CteIng_AC(codi)
                    nDec_aux = General.FE2ndec(codi)

                    fSAC(NodeActiu).vFE1 = vFE1_aux
                    fSAC(NodeActiu).vFE2 = vFE2_aux

                    fSAC(NodeActiu).selExtremsSegonsGama(nDec_aux, CteIng_aux)


                    If es420(NodeActiu) Then
                        If fSAC(NodeActiu).UC420.CMBSel420.SelectedIndex = 0 Then
                            fSAC(NodeActiu).UC420.TB4mA.Text = General.AdaptaValorsVisualitzacio(fSAC(NodeActiu).vI4mA, fSAC(NodeActiu).UCMTRL1.UCParam1)
                            fSAC(NodeActiu).UC420.TB20mA.Text = General.AdaptaValorsVisualitzacio(fSAC(NodeActiu).vI20mA, fSAC(NodeActiu).UCMTRL1.UCParam1)
                        End If
                    End If


                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Limit Detectable) => en codi de visualització
                    negativo = False
                    If Me.TBInf2.Text.Substring(0, 1) = "-" Then negativo = True
                    aux = Me.TBInf2.Text.Substring(1)
                    aux = General.DesferValorsVisualitzacio(aux, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    Me.TBInf2.Text = General.AdaptaValorsVisualitzacio(codi, fSAC(NodeActiu).UCMTRL1.UCParam1)
                    If negativo = True Then
                        Me.TBInf2.Text = "-" & Me.TBInf2.Text
                    Else
                        Me.TBInf2.Text = "+" & Me.TBInf2.Text
                    End If

                    ' =================================================================================================
                    ' Constant ingeniería (per Mesurando)     => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Reproducre)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit mínim Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Reproducre)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAC(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text, fSAC(NodeActiu).cteIng, 16384, fSAC(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAC(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    fSAC(NodeActiu).cteIng = CteIng_aux
                    fSAC(NodeActiu).nDecCI = nDec_aux

                    MsgBox(msg(133))
                End If

            ' SAD repeats the SAA steps with fSAD, converting the same four boxes on each of its
            ' three panels.
            Case "SAD"
                aux = General.DesferValorsVisualitzacio(TBInf1.Text, 1, 1, 0)
                Call General.NumTo2Bytes(aux, vFE1_aux, vFE2_aux)
                If Not (vFE1_aux = fSAD(NodeActiu).vFE1 And vFE2_aux = fSAD(NodeActiu).vFE2) Then

                    codi = General.AgrupaHexValues(vFE2_aux, vFE1_aux)

                    CteIng_aux = General.FE2CteIng_AC(codi)
                    nDec_aux = General.FE2ndec(codi)

                    fSAD(NodeActiu).vFE1 = vFE1_aux
                    fSAD(NodeActiu).vFE2 = vFE2_aux

                    fSAD(NodeActiu).selExtremsSegonsGama(nDec_aux, CteIng_aux)


                    If es420(NodeActiu) Then
                        If fSAD(NodeActiu).UC420.CMBSel420.SelectedIndex = 0 Then
                            fSAD(NodeActiu).UC420.TB4mA.Text = General.AdaptaValorsVisualitzacio(fSAD(NodeActiu).vI4mA, fSAD(NodeActiu).UCMTRL1.UCParam1)
                            fSAD(NodeActiu).UC420.TB20mA.Text = General.AdaptaValorsVisualitzacio(fSAD(NodeActiu).vI20mA, fSAD(NodeActiu).UCMTRL1.UCParam1)
                        End If
                    End If


                    ' ===============================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Limit Detectable) => en codi de visualització
                    negativo = False
                    If Me.TBInf2.Text.Substring(0, 1) = "-" Then negativo = True
                    aux = Me.TBInf2.Text.Substring(1)
                    aux = General.DesferValorsVisualitzacio(aux, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    Me.TBInf2.Text = General.AdaptaValorsVisualitzacio(codi, fSAD(NodeActiu).UCMTRL1.UCParam1)
                    If negativo = True Then
                        Me.TBInf2.Text = "-" & Me.TBInf2.Text
                    Else
                        Me.TBInf2.Text = "+" & Me.TBInf2.Text
                    End If
                    ' =================================================================================================
                    ' Constant ingeniería (per Consigna)     => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Pendent)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit mínim Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Pendent)    => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per Límit Detectable) => en codi de visualització
                    aux = General.DesferValorsVisualitzacio(fSAD(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text, fSAD(NodeActiu).cteIng, 16384, fSAD(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux, aux1, aux2)
                    codi = General.AgrupaHexValues(aux2, aux1)
                    fSAD(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi, CteIng_aux, 16384, nDec_aux)
                    fSAD(NodeActiu).cteIng = CteIng_aux
                    fSAD(NodeActiu).nDecCI = nDec_aux

                    MsgBox(msg(133))
                End If

            ' SAJ differs from the other three types. The constant comes from FE2CteIng_DC, the 4
            ' mA and 20 mA boxes are converted from their own text whenever es420 is set, TBInf2
            ' and TBHist1 are converted too, and every value is written with the new constant
            ' directly.
            Case "SAJ"
                aux_str = TBInf1.Text
                ' Uses the same conversion arguments 1, 1 and 0 as the other types, but into
                ' separate SAJ variables.
                aux_str = General.DesferValorsVisualitzacio(aux_str, 1, 1, 0)

                Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                If Not (vFE12_aux = fSAJ(NodeActiu).vFE1 And vFE22_aux = fSAJ(NodeActiu).vFE2) Then

                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)

                    cteIng2_aux = General.FE2CteIng_DC(codi2)
                    nDec2_aux = General.FE2ndec(codi2)

                    ' vFE1 and vFE2 are stored before vFE12_aux and vFE22_aux are reused as
                    ' scratch for every conversion below; the stored Integer values are not
                    ' affected by that reuse.
                    fSAJ(NodeActiu).vFE1 = vFE12_aux
                    fSAJ(NodeActiu).vFE2 = vFE22_aux

                    ' Unlike SAA, SAC and SAD, there is no CMBSel420 test. The 4 mA and 20 mA
                    ' texts are read back through the first parameter panel and rewritten with the
                    ' new constant and decimal count.
                    If es420(NodeActiu) Then
                        aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UC420.TB4mA.Text, fSAJ(NodeActiu).UCMTRL1.UCParam1)
                        Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                        codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                        fSAJ(NodeActiu).UC420.TB4mA.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                        aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UC420.TB20mA.Text, fSAJ(NodeActiu).UCMTRL1.UCParam1)
                        Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                        codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                        fSAJ(NodeActiu).UC420.TB20mA.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)

                    End If

                    ' Constant ingeniería (per el 0 de temperatura) => en codi de visualització
                    negativo = False
                    If Me.TBInf2.Text.Substring(0, 1) = "-" Then negativo = True
                    aux_str = Me.TBInf2.Text.Substring(1)
                    ' The magnitude after the sign is read with the node's old cteIng and nDecCI.
                    aux_str = General.DesferValorsVisualitzacio(aux_str, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    ' Written with cteIng2_aux and nDec2_aux directly, not through the panel as
                    ' for SAA, SAC and SAD.
                    Me.TBInf2.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    If negativo = True Then
                        Me.TBInf2.Text = "-" & Me.TBInf2.Text
                    Else
                        Me.TBInf2.Text = "+" & Me.TBInf2.Text
                    End If

                    ' Constant ingeniería (per Hist1) => en codi de visualització

                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCHist.TBHist1.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)

                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    ' TBHist1 on the node's UCHist makes the same old-to-new round trip as the
                    ' panel limits.
                    fSAJ(NodeActiu).UCHist.TBHist1.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)

                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    ' As for the other types, each of the twelve panel limits is read with the old
                    ' constant and written with the new one.
                    fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL1.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL2.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMaxDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMaxRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMinDet.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' =================================================================================================
                    ' Constant ingeniería (per L1) => en codi de visualització
                    aux_str = General.DesferValorsVisualitzacio(fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text, fSAJ(NodeActiu).cteIng, 16384, fSAJ(NodeActiu).nDecCI)
                    Call General.NumTo2Bytes(aux_str, vFE12_aux, vFE22_aux)
                    codi2 = General.AgrupaHexValues(vFE22_aux, vFE12_aux)
                    fSAJ(NodeActiu).UCMTRL3.UCParam1.TBMinRep.Text = General.AdaptaValorsVisualitzacio(codi2, cteIng2_aux, 16384, nDec2_aux)
                    ' The node's constant and decimal count are replaced only after the last
                    ' conversion, for the same reason as in the SAA branch.
                    fSAJ(NodeActiu).cteIng = cteIng2_aux
                    fSAJ(NodeActiu).nDecCI = nDec2_aux

                    ' Shown once, only after a real change of the two values.
                    MsgBox(msg(133))

                End If
            Case "SNI"
                ' For SNI, TBInf1 is not converted: its text is stored in vModuls and used
                ' directly as a count.
                fSNI(NodeActiu).vModuls = TBInf1.Text

                ' Six or fewer modules show UC6Moduls and reload the general tab with it; more
                ' than six hide it and reload the tab without it. For example, 4 shows and loads
                ' the panel while 12 hides it. controlValParametre has already held the value to 1
                ' to 80.
                If CDbl(TBInf1.Text) <= 6 Then
                    fSNI(NodeActiu).UC6Moduls.Visible = True
                    ' The call passes True and UC6Moduls here and False and Nothing in the other
                    ' branch. carregausercontrol on the module panel runs after the tab is
                    ' reloaded.
                    General.carregaTabPageGeneralGral(fSNI(NodeActiu).UCInfoGral, fSNI(NodeActiu).UCInterf, fSNI(NodeActiu).UC420, False, Nothing, True, fSNI(NodeActiu).UC6Moduls)
                    fSNI(NodeActiu).UC6Moduls.carregausercontrol()
                Else
                    fSNI(NodeActiu).UC6Moduls.Visible = False
                    ' Cas que no hi ha modul
                    General.carregaTabPageGeneralGral(fSNI(NodeActiu).UCInfoGral, fSNI(NodeActiu).UCInterf, fSNI(NodeActiu).UC420, False, Nothing, False, Nothing)
                End If


                ' The same count becomes vMax on all three parameter panels before
                ' VerificaNewDades runs.
                fSNI(NodeActiu).UCMTRL1.UCParam1.vMax = CInt(Me.TBInf1.Text)
                fSNI(NodeActiu).UCMTRL2.UCParam1.vMax = CInt(Me.TBInf1.Text)
                fSNI(NodeActiu).UCMTRL3.UCParam1.vMax = CInt(Me.TBInf1.Text)

                ' VerificaNewDades on the node's object runs last, after vModuls, the module panel
                ' and the three vMax values have all been set.
                fSNI(NodeActiu).VerificaNewDades()

                ' ================================================================================================================
            Case "SVI"
                ' ================================================================================================================


            Case "SAB", "SVA", "SVC", "SVH", "SVO", "SVP", "SHA"
            ' The remaining types keep no value from TBInf1; only the font change and the check
            ' above apply to them.
            Case "SHG"
        End Select

    End Sub
#End Region

#Region "dades Instalação - Passo 2"
    ''' <summary>
    ''' Bold while focused, as for TBInf1.
    ''' </summary>
    Private Sub TBInf2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf2.Enter
        Me.TBInf2.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' Only validates; no value is stored when TBInf2 changes. A valid TBInf2 gets its sign prefix
    ''' here, and TBInf1_Leave reads the current TBInf2 text only when the scale value changes.
    ''' </summary>
    Private Sub TBInf2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf2.Leave
        Me.TBInf2.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Regular)
        ' The result is not used; the call matters only for its colours and the sign prefix.
        controlValParametre(3)
    End Sub
#End Region

#Region "dades Instalação - Passo 3"
    Private Sub TBInf3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf3.Enter
        Me.TBInf3.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Bold)
    End Sub

    Private Sub TBInf3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBInf3.Leave
        Me.TBInf3.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Regular)
        ' canviVMinim and the message run only when controlValParametre accepts the box. TBInf3 is
        ' shown only for SAJ, which is why fSAJ is used without testing the type.
        If controlValParametre(4) Then
            fSAJ(NodeActiu).canviVMinim()
            MsgBox(msg(133))
        End If
    End Sub
#End Region

#Region "dades Instalação - Passo TXT Node"
    ''' <summary>
    ''' Bold while focused; txtNode_Leave sets it back to regular at the stored size.
    ''' </summary>
    Private Sub txtNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNode.Enter
        Me.txtNode.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Bold)
    End Sub

    Private Sub txtNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNode.Leave
        Me.txtNode.Font = New System.Drawing.Font("VERDANA", origFontSize, FontStyle.Regular)
        ' Only the colours change: no node number is stored from here, and the result of the check
        ' is not used.
        controlValParametre(1)
    End Sub
#End Region

#End Region

End Class
