Public Class uCLog

    ''' <summary>
    ''' Blink timings of the pause button while paused, in milliseconds.
    ''' </summary>
    Const LONG_INTERVAL = 1000
    Const SHORT_INTERVAL = 200

    ''' <summary>
    ''' saved is True when the list holds no lines taken since the last save or clear; Start and
    ''' Clear ask for confirmation only when it is False. paused is True from a pause until the next
    ''' resume or stop.
    ''' </summary>
    Public saved, paused As Boolean
    ''' <summary>
    ''' Blink phase: False means the next TmrBlPaused tick shows image 7.
    ''' </summary>
    Dim seqBlPausa As Boolean = False
    ''' <summary>
    ''' Full path of the current log file. It is Nothing until a file is chosen and is reset by Save
    ''' As or by a failed open.
    ''' </summary>
    Dim logFile As String

    ''' <summary>
    ''' saved starts True, so the first Start on an empty list does not ask.
    ''' </summary>
    Public Sub New()

        '' Per a inicialitzar el clog, ens cal inicialitzar correctament l'
        '' objecte ListBox del Formulari Inici i coverturar el del uControl
        saved = True
        paused = False

        Call InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets the label and tooltip texts from msg indices 202 to 210, the same in all three cases.
    ''' An Idioma value outside the three leaves the texts as they were.
    ''' </summary>
    Public Sub canviaIdioma()

        Select Case Idioma

            Case "CATALA"

                Me.LblIntervalo.Text = msg(202)
                Me.ToolTipuCLog.SetToolTip(Me.UpDownTimeUnit, msg(203))
                Me.LblGTemps.Text = msg(204)
                Me.ToolTipuCLog.SetToolTip(Me.BtnSave, msg(205))
                Me.ToolTipuCLog.SetToolTip(Me.BtnSaveAs, msg(206))
                Me.ToolTipuCLog.SetToolTip(Me.BtnClear, msg(207))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStop, msg(208))
                Me.ToolTipuCLog.SetToolTip(Me.BtnPause, msg(209))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStart, msg(210))

            Case "ESPAÑOL"

                Me.LblIntervalo.Text = msg(202)
                Me.ToolTipuCLog.SetToolTip(Me.UpDownTimeUnit, msg(203))
                Me.LblGTemps.Text = msg(204)
                Me.ToolTipuCLog.SetToolTip(Me.BtnSave, msg(205))
                Me.ToolTipuCLog.SetToolTip(Me.BtnSaveAs, msg(206))
                Me.ToolTipuCLog.SetToolTip(Me.BtnClear, msg(207))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStop, msg(208))
                Me.ToolTipuCLog.SetToolTip(Me.BtnPause, msg(209))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStart, msg(210))

            Case "ENGLISH"

                Me.LblIntervalo.Text = msg(202)
                Me.ToolTipuCLog.SetToolTip(Me.UpDownTimeUnit, msg(203))
                Me.LblGTemps.Text = msg(204)
                Me.ToolTipuCLog.SetToolTip(Me.BtnSave, msg(205))
                Me.ToolTipuCLog.SetToolTip(Me.BtnSaveAs, msg(206))
                Me.ToolTipuCLog.SetToolTip(Me.BtnClear, msg(207))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStop, msg(208))
                Me.ToolTipuCLog.SetToolTip(Me.BtnPause, msg(209))
                Me.ToolTipuCLog.SetToolTip(Me.BtnStart, msg(210))

        End Select

    End Sub

    ''' <summary>
    ''' Header line of a new log: model, version, short date and long time joined by " - ". The date
    ''' and time use the current culture's formats.
    ''' </summary>
    Public Sub iniciaCaptura()

        Dim temp As String

        temp = Model(NodeActiu) + " - " + Versio(NodeActiu)
        temp = temp + " - " + Now.ToShortDateString
        temp = temp + " - " + Now.ToLongTimeString
        LBLog.Items.Add(temp)

    End Sub

    ''' <summary>
    ''' Adds one sample to LBLog for the active device. It writes one line per reading whose
    ''' add-to-log box is ticked on that device's display, then one line with the relay states. Only
    ''' the first line carries the time. Later lines start with SEPARACIO, so a sample reads as a
    ''' block, e.g. "10:15:02: [mag]:val unit", "          [mag]:val unit", "          R1: ON, R2:
    ''' OFF".
    ''' </summary>
    Public Sub captura()

        '' Constants
        '' -----------------------------------------------------------

        '' Variables
        '' -----------------------------------------------------------

        Dim temp As String
        Dim esPrimer As Boolean
        Dim arrayStg() As String

        '' Posem a les constants, els
        '' valors corresponents a aquestes

        '' ========================================
        Const CK_ON = True
        ' Ten spaces, used as the indent of every line after the first in one sample.
        Const SEPARACIO As String = "          "
        '' ========================================

        temp = Now.ToLongTimeString + ": "
        ' esPrimer stays True until a reading line has been written. It decides whether the next
        ' line starts with the time (already in temp) or with SEPARACIO.
        esPrimer = True


        '' ====================================================
        '' Posem en un vector temporal el'estat de cada relï.
        '' ====================================================
        Select Case TipusDevice(NodeActiu)


            '' ====================================================
            '' Analitzador: SD-485-AA
            '' ====================================================
            Case "SAA"

                If (fSAA(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    ' After a written line temp is "", so the separator becomes the whole prefix.
                    ' On the first line temp still holds the time and gets no separator.
                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    ' Line layout: prefix, "[", magnitude label, "]:", value text, a space and the
                    ' unit label. The texts are taken from the display controls as they stand when
                    ' this runs.
                    arrayStg = New String() {temp, "[", fSAA(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSAA(NodeActiu).UCDisplay.TBVal01.Text, " ", fSAA(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    ' temp is emptied so the next line does not repeat this one.
                    temp = ""

                End If

                If (fSAA(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAA(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSAA(NodeActiu).UCDisplay.TBVal02.Text, " ", fSAA(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAA(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAA(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSAA(NodeActiu).UCDisplay.TBVal03.Text, " ", fSAA(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    ' If any reading line was written, the relay line is indented. If none was,
                    ' temp still holds the time and the relay line becomes the first line of the
                    ' sample.
                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    ' Reached only when NumReles is above 0. With no relays and no ticked readings
                    ' the sample adds no line at all, yet saved and loggingOn are still set at the
                    ' end.
                    temp = temp + "R1:"

                    ' stRL1 is compared with True; any other value is printed as OFF.
                    If fSAA(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    ' The nested checks log R1 for one relay, R1 and R2 for two, and R1 to R3 for
                    ' three or more; relays past the third are not logged. For two relays the text
                    ' is "R1: ON, R2: OFF".
                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSAA(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSAA(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    ' All relay states of one sample always go into this single line.
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SAB"

                ' Same layout as the SAA case: readings 01 to 03, then the relays.
                If (fSAB(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAB(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSAB(NodeActiu).UCDisplay.TBVal01.Text, " ", fSAB(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAB(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAB(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSAB(NodeActiu).UCDisplay.TBVal02.Text, " ", fSAB(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAB(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAB(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSAB(NodeActiu).UCDisplay.TBVal03.Text, " ", fSAB(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSAB(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSAB(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSAB(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SAC"

                ' Readings 01 to 03, then the relays.
                If (fSAC(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAC(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSAC(NodeActiu).UCDisplay.TBVal01.Text, " ", fSAC(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAC(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAC(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSAC(NodeActiu).UCDisplay.TBVal02.Text, " ", fSAC(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAC(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAC(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSAC(NodeActiu).UCDisplay.TBVal03.Text, " ", fSAC(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSAC(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSAC(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSAC(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SAD"


                ' Readings 01 to 03, then the relays.
                If (fSAD(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAD(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSAD(NodeActiu).UCDisplay.TBVal01.Text, " ", fSAD(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAD(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAD(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSAD(NodeActiu).UCDisplay.TBVal02.Text, " ", fSAD(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAD(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAD(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSAD(NodeActiu).UCDisplay.TBVal03.Text, " ", fSAD(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSAD(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSAD(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSAD(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS


            Case "SAJ"


                ' SAJ logs readings 01 and 02 only.
                If (fSAJ(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAJ(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSAJ(NodeActiu).UCDisplay.TBVal01.Text, " ", fSAJ(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSAJ(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSAJ(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSAJ(NodeActiu).UCDisplay.TBVal02.Text, " ", fSAJ(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSAJ(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSAJ(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSAJ(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS


            Case "SHA"


                ' SHA has a single loggable reading, 01.
                If (fSHA(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSHA(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSHA(NodeActiu).UCDisplay.TBVal01.Text, " ", fSHA(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSHA(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSHA(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSHA(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS


            Case "SHG"


                ' SHG has a single loggable reading, 01.
                If (fSHG(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSHG(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSHG(NodeActiu).UCDisplay.TBVal01.Text, " ", fSHG(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSHG(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSHG(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSHG(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS


            Case "SNI"


                ' SNI has a single loggable reading, 01.
                If (fSNI(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSNI(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSNI(NodeActiu).UCDisplay.TBVal01.Text, " ", fSNI(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSNI(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSNI(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSNI(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SVA"


                ' Readings 01 to 03, then the relays.
                If (fSVA(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVA(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVA(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVA(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVA(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVA(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVA(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVA(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVA(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVA(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSVA(NodeActiu).UCDisplay.TBVal03.Text, " ", fSVA(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVA(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVA(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVA(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SVC"


                ' SVC logs readings 01 and 02 only.
                If (fSVC(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVC(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVC(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVC(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVC(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVC(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVC(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVC(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVC(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVC(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVC(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS


            Case "SVH"


                ' Readings 01 to 03, then the relays.
                If (fSVH(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVH(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVH(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVH(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVH(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVH(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVH(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVH(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVH(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVH(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSVH(NodeActiu).UCDisplay.TBVal03.Text, " ", fSVH(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVH(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVH(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVH(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SVI"


                ' SVI logs readings 01 and 02 only.
                If (fSVI(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVI(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVI(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVI(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVI(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVI(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVI(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVI(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVI(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVI(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVI(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SVO"


                ' SVO logs readings 01 to 06.
                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal03.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal04.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag04.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal04.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit04.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal05.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag05.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal05.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit05.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVO(NodeActiu).UCDisplay.CBAdd2LogVal06.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVO(NodeActiu).UCDisplay.LblMag06.Text, "]:", _
                                                      fSVO(NodeActiu).UCDisplay.TBVal06.Text, " ", fSVO(NodeActiu).UCDisplay.LblUnit06.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVO(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVO(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVO(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

            Case "SVP"



                ' SVP logs readings 01 to 10, the most of any type here.
                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal01.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag01.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal01.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit01.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal02.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag02.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal02.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit02.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal03.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag03.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal03.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit03.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal04.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag04.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal04.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit04.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If


                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal05.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag05.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal05.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit05.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal06.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag06.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal06.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit06.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal07.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag07.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal07.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit07.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal08.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag08.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal08.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit08.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal09.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag09.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal09.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit09.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                If (fSVP(NodeActiu).UCDisplay.CBAdd2LogVal10.Checked = CK_ON) Then

                    If esPrimer = False Then

                        temp = temp + SEPARACIO

                    End If

                    arrayStg = New String() {temp, "[", fSVP(NodeActiu).UCDisplay.LblMag10.Text, "]:", _
                                                      fSVP(NodeActiu).UCDisplay.TBVal10.Text, " ", fSVP(NodeActiu).UCDisplay.LblUnit10.Text}
                    temp = String.Concat(arrayStg)
                    Call LBLog.Items.Add(temp)
                    esPrimer = False
                    temp = ""

                End If

                '' Aquesta part del codi es comuna a tots els casos del SELECT CAS, excepte per la variable fusada 
                '' Copiant el codi del SAA hi afegirem el CAS CORRESPONENT
                If esPrimer = False Then

                    temp = temp + SEPARACIO

                End If

                '' ============================================================================
                '' Afegim la informació sobre els relés.
                '' ============================================================================

                If NumReles(NodeActiu) > 0 Then

                    temp = temp + "R1:"

                    If fSVP(NodeActiu).UCDisplay.stRL1 = CK_ON Then

                        temp = temp + " ON"

                    Else

                        temp = temp + " OFF"

                    End If

                    If NumReles(NodeActiu) > 1 Then

                        temp = temp + ", R2:"

                        If fSVP(NodeActiu).UCDisplay.stRL2 = CK_ON Then

                            temp = temp + " ON"

                        Else

                            temp = temp + " OFF"

                        End If

                        If NumReles(NodeActiu) > 2 Then

                            temp = temp + ", R3:"

                            If fSVP(NodeActiu).UCDisplay.stRL3 = CK_ON Then

                                temp = temp + " ON"

                            Else

                                temp = temp + " OFF"

                            End If
                        End If
                    End If
                    Call LBLog.Items.Add(temp)
                End If
                '' =============================================================================

                '' END Aquesta part del codi es comuna a tots els casos del SELECT CAS

        End Select

        '' ====================================================
        '' END // Posem en un vector temporal el'estat de cada relï.
        '' ====================================================


        '' ====================================================
        '' Activem la bandera que indicaque el contingut de la 
        '' llista esta'vol'a'desar
        '' ====================================================

        saved = False
        ' Like saved above, this is set on every call, even when no line was added (a type not
        ' listed, nothing ticked and no relays). loggingOn is cleared only by pause and stop.
        loggingOn = True

    End Sub

    ''' <summary>
    ''' Converts the interval shown in nUpDownTime and UpDownTimeUnit to milliseconds and starts
    ''' TmrLog. With the caps set in UpDownTimeUnit_SelectedItemChanged the largest values are 59 s
    ''' = 59,000, 59 min = 3,540,000 and 23 h = 82,800,000 ms, all within Integer.
    ''' </summary>
    Public Sub calculaTemporitzacio()

        ' Stays 0 unless the unit text equals one of the three letters tested below.
        ' Timer.Interval does not accept values below 1.
        Dim numMillis As Integer

        '' Conversió de la unitat en que ha de repetir-se la captura
        '' a numero de mil.lisegons
        '' ----------------------------------------

        If UpDownTimeUnit.Text = "S" Then

            ' Multipliquem segons per mil per passar-ho a milisegons

            numMillis = CDbl(nUpDownTime.Text) * 1000

        End If

        ' For example, 5 minutes gives 5 * 60,000 = 300,000 ms.
        If UpDownTimeUnit.Text = "M" Then

            ' Multipliquem minuts per 60 i per mil per passar-ho a
            ' milisegons

            numMillis = CDbl(nUpDownTime.Text) * (60 * 1000)

        End If

        ' For example, 2 hours gives 2 * 3,600,000 = 7,200,000 ms. The 23-hour cap keeps the
        ' product well under Integer.MaxValue (2,147,483,647).
        If UpDownTimeUnit.Text = "H" Then

            ' Multipliquem hores per 60, per 60 i per mil per passar-ho a
            ' milisegons

            numMillis = CDbl(nUpDownTime.Text) * (60 * 60 * 1000)

        End If

        '' 1.- Inicialitzar el temporitzador en la unitat de temps pertinent
        '' d'acord amb el valor que hi ha a la caixa de valor.
        '' 2.- Arrencar-lo.

        TmrLog.Interval = numMillis
        ' Both callers run captura right after this. The first timed sample therefore comes one
        ' interval after that immediate one.
        TmrLog.Start()

    End Sub

    Public Sub gravaLog()

        Dim i, posiBarrInvertida As Integer

        ' logFile is Nothing on the first save and after Save As. The dialog then picks a file,
        ' which is opened in Output mode and overwritten. Once logFile is set, later saves take
        ' the Else branch and append to the same file without asking.
        If logFile = Nothing Then

            ' The dialog opens in the folder kept for the active device's type.
            SaveFileDialog.InitialDirectory = userLogPath(deviceStr2deviceIdx(TipusDevice(NodeActiu)))
            Call SaveFileDialog.ShowDialog()

            ' logFile is only filled by SaveFileDialog_FileOk. Cancelling the dialog does not
            ' raise FileOk, so logFile stays Nothing and nothing is written.
            If logFile = Nothing Then

                Exit Sub

            Else

                ' InStrRev returns the 1-based position of the last backslash, so Substring(0,
                ' posiBarrInvertida) keeps the folder with its trailing backslash. For example,
                ' "C:\Logs\a.txt" gives 8 and "C:\Logs\". The folder stored below therefore also
                ' ends in a backslash.
                posiBarrInvertida = InStrRev(Replace(logFile, "\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar)

                ' The folder is compared, ignoring case, with the folder remembered for this
                ' device type. A match skips the question, so both strings must keep the same
                ' trailing-backslash form to keep matching.
                If logFile.ToUpper.Substring(0, posiBarrInvertida) <> userLogPath(deviceStr2deviceIdx(TipusDevice(NodeActiu))).ToUpper Then

                    ' Asks whether the newly chosen folder should become the default for this
                    ' device type. Only Yes stores it and writes the configuration through
                    ' GuardaConfig.
                    Dim res As MsgBoxResult = MsgBox(logFile.Substring(0, posiBarrInvertida) + vbCrLf + vbCrLf + msg(148) + _
                                                     vbCrLf + vbCrLf + TipusDevice(NodeActiu), MsgBoxStyle.YesNo)
                    If res = MsgBoxResult.Yes Then

                        userLogPath(deviceStr2deviceIdx(TipusDevice(NodeActiu))) = logFile.Substring(0, posiBarrInvertida)
                        Call GuardaConfig()

                    End If

                End If

Obrir_fitxer_log:

                Try   ' per als errors de arxiu

                    ' File number 1 is used by both open paths and released by FileClose(1) below,
                    ' so no other file may hold number 1 while this runs. Output mode creates the
                    ' file or truncates an existing one.
                    FileOpen(1, logFile, OpenMode.Output)

                Catch ex As Exception

                    MsgBox("Error al gravar el fitxer " + logFile + "!" + vbCrLf + ex.Message)
                    ' Clearing logFile after a failed open makes the next Save show the dialog
                    ' again instead of appending to a path that could not be opened.
                    logFile = Nothing

                    Exit Sub

                End Try

            End If

        Else

            ' No dialog on this path: the lines go to the end of the file chosen earlier. A file
            ' that can no longer be opened is reported, and the next Save asks for one again.
            Try
                FileOpen(1, logFile, OpenMode.Append)
            Catch ex As Exception
                MsgBox("Error al gravar el fitxer " + logFile + "!" + vbCrLf + ex.Message)
                logFile = Nothing
                Exit Sub
            End Try

        End If

        ' Every path that reaches here has set logFile; the Exit Sub statements above cover the
        ' cases where it is not set.
        If Not logFile = Nothing Then

            ' Escribim a fitxer el contingut de la llista de claus
            ' La propietat d'una ListBox que ens indica el nombre d'ele-
            ' ments és Count(), que retorna el nombre d'elements.

            ' A write that fails is reported and leaves the list unsaved; file number 1 is released
            ' either way.
            Try
                PrintLine(1, "")

                ' An empty line is written before the list, so separate saves to one file are split
                ' by a blank line. The whole list is written each time, not only the lines added
                ' since the last save.
                For i = 0 To LBLog.Items.Count - 1

                    PrintLine(1, LBLog.Items.Item(i))

                Next
            Catch ex As Exception
                MsgBox("Error al gravar el fitxer " + logFile + "!" + vbCrLf + ex.Message)
                Exit Sub
            Finally
                FileClose(1)
            End Try

            ' Marks the list as saved, so Start and Clear stop asking for confirmation. Both save
            ' buttons stay disabled until a pause or a stop enables them again.
            saved = True
            BtnSave.Enabled = False
            BtnSaveAs.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Starts a new log. It asks before discarding unsaved lines, clears the list and locks the
    ''' interval controls. It then starts TmrLog, writes the header line and takes the first sample
    ''' at once.
    ''' </summary>
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click

        Dim res As MsgBoxResult

        ' saved is True at construction and after a save or clear, so an empty or saved list is
        ' dropped without asking.
        If saved = False Then

            res = MsgBox(msg(149) + vbCrLf + msg(150), MsgBoxStyle.YesNo, msg(114))

            ' Demanem confirmació abans de fer l'acció

            If res = MsgBoxResult.No Then

                Exit Sub

            End If

        End If

        ' The list is cleared only after confirmation. No leaves the list and every button as they
        ' were.
        Call LBLog.Items.Clear()
        Me.BtnStart.Enabled = False
        Me.BtnSave.Enabled = False
        Me.BtnSaveAs.Enabled = False
        Me.BtnClear.Enabled = False
        ' The interval cannot change while logging runs. Pause re-enables these controls and
        ' resume reads them again.
        Me.nUpDownTime.Enabled = False
        Me.UpDownTimeUnit.Enabled = False
        Me.BtnPause.Enabled = True
        Me.BtnStop.Enabled = True

        '' 1.- Inicialitzar el temporitzador en la unitat de temps pertinent
        '' d'acord amb el valor que hi ha a la caixa de valor.
        '' 2.- Arrencar-lo.

        Call calculaTemporitzacio()

        '' Obtenció d'altres dades abans d'iniciar la captura.

        Call iniciaCaptura()

        '' Captura dels valors per a cadascun dels  controls de visualització
        '' Posem a la llista un STRING amb els valors instantanis de cada valor.
        '' el string es prepara en una funció de tipus captura

        Call captura()

        ' Reset so that the next Pause click pauses rather than resumes.
        paused = False

    End Sub

    ''' <summary>
    ''' Toggles between pausing and resuming. Pausing stops TmrLog, unlocks the interval, save and
    ''' clear controls, and starts the button blink. Resuming requires at least one ticked reading,
    ''' locks the controls again, restarts TmrLog with the possibly changed interval and takes a
    ''' sample at once.
    ''' </summary>
    Private Sub BtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPause.Click

        Dim lecturesValides As Boolean

        If paused = False Then

            Me.BtnPause.ImageIndex = 2
            Me.nUpDownTime.Enabled = True
            Me.UpDownTimeUnit.Enabled = True
            Me.BtnSave.Enabled = True
            Me.BtnSaveAs.Enabled = True
            Me.BtnClear.Enabled = True

            '' Aturem el temporitzador de captura de logs
            Call TmrLog.Stop()            '' =====================================================================

            ' Indiquem a TmrPolling de Inici que deixi d'enviar sol.licituds de lectura
            loggingOn = False

            ' Com que estem en mode lectura manual (paused) no ens cal aturar el polling:
            ' pot continuar

            paused = True
            ' TmrBlPaused alternates the button image until resume or stop.
            Me.TmrBlPaused.Start()

        Else

            ' The local TipusDevice hides the module array of the same name, so the array is
            ' reached as modConstants.TipusDevice.
            Dim TipusDevice As String              '' Temporal
            TipusDevice = modConstants.TipusDevice(modConstants.NodeActiu)
            ' A device type not listed here leaves lecturesValides False, which shows msg(157) and
            ' keeps logging paused.
            Select Case TipusDevice

                Case "SNI"

                    lecturesValides = fSNI(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAA"

                    lecturesValides = fSAA(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAB"

                    lecturesValides = fSAB(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAC"


                    lecturesValides = fSAC(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAD"

                    lecturesValides = fSAD(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAJ"

                    lecturesValides = fSAJ(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SHA"

                    lecturesValides = fSHA(NodeActiu).UCDisplay.algunaLectura2Log


                Case "SHG"

                    lecturesValides = fSHG(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVC"

                    lecturesValides = fSVC(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVI"

                    lecturesValides = fSVI(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVA"

                    lecturesValides = fSVA(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVH"

                    lecturesValides = fSVH(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVO"

                    lecturesValides = fSVO(NodeActiu).UCDisplay.algunaLectura2Log
                Case "SVP"

                    lecturesValides = fSVP(NodeActiu).UCDisplay.algunaLectura2Log

            End Select

            ' Isar si hi ha algun instrument de lectura seleccionat

            If lecturesValides = False Then

                ' Leaving here keeps paused True and the blink running; none of the controls has
                ' been locked yet.
                MsgBox(msg(157))
                Exit Sub

            End If

            ' Image 7 is set before the blink timer stops, so the button does not stay on image 2.
            Me.BtnPause.ImageIndex = 7
            Me.nUpDownTime.Enabled = False
            Me.UpDownTimeUnit.Enabled = False
            Me.BtnSave.Enabled = False
            Me.BtnSaveAs.Enabled = False
            Me.BtnClear.Enabled = False

            '' Activem la captura de logs. Cada nodeSeleccionat té una variable amb la
            '' situació de marxa o de parada del logging.

            Call calculaTemporitzacio()

            '' =====================================================================

            Call captura()

            paused = False
            ' seqBlPausa is left as it is, so the next pause continues the blink from its last
            ' phase.
            Me.TmrBlPaused.Stop()

        End If

    End Sub

    ''' <summary>
    ''' Ends logging. The list is kept so it can still be saved or cleared.
    ''' </summary>
    Private Sub BtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStop.Click

        Const CK_ON = True

        Dim lecturesValides As Boolean = False

        ' Start is enabled only while modePooling is on and at least one reading is ticked.
        ' Otherwise lecturesValides stays False and Start stays disabled.
        If modePooling = CK_ON Then

            Dim TipusDevice As String              '' Temporal
            TipusDevice = modConstants.TipusDevice(modConstants.NodeActiu)
            Select Case TipusDevice

                Case "SNI"

                    lecturesValides = fSNI(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAA"

                    lecturesValides = fSAA(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAB"

                    lecturesValides = fSAB(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAC"


                    lecturesValides = fSAC(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAD"

                    lecturesValides = fSAD(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SAJ"

                    lecturesValides = fSAJ(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SHA"

                    lecturesValides = fSHA(NodeActiu).UCDisplay.algunaLectura2Log


                Case "SHG"

                    lecturesValides = fSHG(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVC"

                    lecturesValides = fSVC(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVI"

                    lecturesValides = fSVI(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVA"

                    lecturesValides = fSVA(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVH"

                    lecturesValides = fSVH(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVO"

                    lecturesValides = fSVO(NodeActiu).UCDisplay.algunaLectura2Log

                Case "SVP"

                    lecturesValides = fSVP(NodeActiu).UCDisplay.algunaLectura2Log

            End Select

        End If

        Me.nUpDownTime.Enabled = True
        Me.UpDownTimeUnit.Enabled = True

        ' Si el refresc de les lectures està activat, els intruments
        ' estaran enviantt's sol.licitud de lectures i mostrant-ne
        ' els resultats i, per tant es poden activar les opcions de logging
        ' En canvi, si no s'ha previst un interval de mostratge de lectures, hem
        ' d'esperar que l'usuari li demani clicant un botó i no es podrà fer logging

        BtnStart.Enabled = lecturesValides

        BtnPause.Enabled = False
        ' Same image that resume sets, so the button looks the same after stop as after resume.
        Me.BtnPause.ImageIndex = 7
        BtnStop.Enabled = False
        BtnClear.Enabled = True
        BtnSave.Enabled = True
        BtnSaveAs.Enabled = True

        '' Desactivem la captura de logs
        TmrLog.Stop()
        loggingOn = False

        '' ====================================================

        seqBlPausa = False
        ' Phase and interval are reset together. After the next pause, image 2 (set by the pause
        ' click) shows for 200 ms before the first switch to image 7.
        TmrBlPaused.Interval = SHORT_INTERVAL
        TmrBlPaused.Stop()

        ' Cleared so that a Pause click in a later run pauses rather than resumes.
        paused = False

    End Sub

    ''' <summary>
    ''' Asks before dropping unsaved lines. logFile is kept, so a later Save appends to the same
    ''' file.
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click

        Dim res As MsgBoxResult

        If saved = False Then

            res = MsgBox(msg(149) + vbCrLf + msg(156), MsgBoxStyle.YesNo, msg(114))

            ' Demanem confirmació abans de fer l'acció

            If res = MsgBoxResult.No Then

                Exit Sub

            End If

        End If

        Call LBLog.Items.Clear()
        Me.BtnClear.Enabled = False
        Me.BtnSave.Enabled = False
        Me.BtnSaveAs.Enabled = False
        ' An empty list counts as saved, so Start will not ask for confirmation.
        saved = True

    End Sub

    ''' <summary>
    ''' Caps the interval at 59 for seconds and minutes and at 23 for hours.
    ''' </summary>
    Private Sub UpDownTimeUnit_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownTimeUnit.SelectedItemChanged
        Select Case UpDownTimeUnit.SelectedItem

            Case "S"

                nUpDownTime.Maximum = 59

            Case "M"

                nUpDownTime.Maximum = 59

            Case "H"

                ' El valor de l'Updown s'inicialitza al punt mig de l'
                ' interval possible. Si isem per al interval de les hores el
                ' 11, en passar d'unitats minut a hores aparecerà la xifra de 29 hores !

                If nUpDownTime.Text > 23 Then

                    ' Lowers the current value before Maximum shrinks, so switching from minutes
                    ' to hours keeps it within 1 to 23 hours.
                    nUpDownTime.Text = 23

                End If

                nUpDownTime.Maximum = 23

        End Select
    End Sub

    ''' <summary>
    ''' Stopping before captura and starting again after it makes the interval count from the end of
    ''' each capture. Samples are spaced by the interval plus the capture time.
    ''' </summary>
    Private Sub TmrLog_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrLog.Tick

        ' Aturem el temporitzador
        Call TmrLog.Stop()

        Call captura()

        ' Rearmem el temporitzador
        Call TmrLog.Start()

    End Sub

    Private Sub uCLog_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub



    ''' <summary>
    ''' Blink cycle: image 7 stays for LONG_INTERVAL (1000 ms) and image 2 for SHORT_INTERVAL (200
    ''' ms). The timer is stopped while its interval changes and started again at the end.
    ''' </summary>
    Private Sub TmrBlPaused_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrBlPaused.Tick

        Me.TmrBlPaused.Stop()
        If seqBlPausa = False Then

            seqBlPausa = True
            Me.BtnPause.ImageIndex = 7
            Me.TmrBlPaused.Interval = LONG_INTERVAL
        Else

            seqBlPausa = False
            Me.BtnPause.ImageIndex = 2
            Me.TmrBlPaused.Interval = SHORT_INTERVAL
        End If

        TmrBlPaused.Start()
    End Sub

    ''' <summary>
    ''' Runs only when the user confirms a file, and stores the full path in logFile. Cancel does
    ''' not raise it, so callers find logFile unchanged.
    ''' </summary>
    Private Sub SaveFileDialog_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog.FileOk

        logFile = Nothing
        If Not e.Cancel Then

            logFile = SaveFileDialog.FileName

        End If

    End Sub

    Private Sub BtnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveAs.Click

        ' Clearing logFile makes gravaLog show the dialog and open the chosen file in Output mode,
        ' overwriting it.
        logFile = Nothing
        Call gravaLog()

    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        ' Once logFile is set, this appends without a dialog; the first time it behaves like Save
        ' As.
        Call gravaLog()

    End Sub

End Class
