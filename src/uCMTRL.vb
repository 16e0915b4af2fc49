' Lays out the settings panel for one relay. Label and combo texts come from the msg and txt
' tables, and the parameter captions depend on the device type of the active node. Up to five
' parameter controls and one extra UCParamCB control can be shown. The owner must set nRele,
' nParams and paramCB before the control loads, because the Load handler reads nParams and
' paramCB, and canviaIdioma reads nRele. canviaIdioma and TextesCaixes can be called again to
' refresh the text shown.
Option Explicit On 


Public Class uCMTRL

    'El Disseny de Windows Forms requereix aquesta crida.
    Public Sub New()
        MyBase.New()

        'Aquesta crida la requereix el Dissenyador de Windows Forms.
        InitializeComponent()

        'Afegeix qualsevol inicialització després de la crida a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Relay number added to the title; for example, nRele = 2 makes the title msg(213) followed by
    ''' "2".
    ''' </summary>
    Public nRele As Integer
    ''' <summary>
    ''' Number of parameter controls in use, counted from UCParam1; with 3, UCParam1 to UCParam3 are
    ''' shown and checked, and UCParam4 and UCParam5 are hidden and skipped.
    ''' </summary>
    Public nParams As Integer
    ''' <summary>
    ''' Sets whether UCParamCB is visible, applied only in the Load handler.
    ''' </summary>
    Public paramCB As Boolean

    ''' <summary>
    ''' Device types SAJ and SHG, and any type not listed, set no parameter captions; types that set
    ''' fewer captions leave the higher UCParam captions as they were.
    ''' </summary>
    Sub canviaIdioma()
        ' Etiquetes comuns
        UcStR.canviaIdioma()
        LblMin.Text = msg(211)
        LblMax.Text = msg(212)
        LblTitol.Text = msg(213) + CStr(nRele)
        LblRepMin.Text = msg(214)
        LblRepMax.Text = msg(214)
        ' Etiquetes dels paràmetres
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                UCParam1.LblTitol.Text = msg(75)
                UCParam2.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam3.LblTitol.Text = msg(77) + "(" + txt(59) + ")"
            Case "SAB"
                UCParam1.LblTitol.Text = msg(75) + "(" + txt(57) + ")"
                UCParam2.LblTitol.Text = msg(79) + "(" + txt(48) + ")"
            Case "SAC"
                ' The unit is the current text of CMBInf4 on the node's fSAC form, read at call
                ' time and added without parentheses.
                UCParam1.LblTitol.Text = msg(75) + fSAC(NodeActiu).UCInfoGral.CMBInf4.Text
                UCParam2.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam3.LblTitol.Text = msg(77) + "(" + txt(59) + ")"
            Case "SAD"
                UCParam1.LblTitol.Text = msg(75)
                UCParam2.LblTitol.Text = msg(79) + "(" + txt(68) + ")"
            Case "SAJ"
            Case "SHA"
                UCParam1.LblTitol.Text = msg(80) + "(rpm)"
            Case "SHG"
            Case "SNI"
                UCParam1.LblTitol.Text = msg(78)
            Case "SVA"
                UCParam1.LblTitol.Text = msg(74) + "(" + txt(60) + ")"
                UCParam2.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam3.LblTitol.Text = msg(77) + "(" + txt(67) + ")"
            Case "SVC"
                UCParam1.LblTitol.Text = msg(74) + "(" + txt(67) + ")"
                UCParam2.LblTitol.Text = msg(79) + "(" + txt(60) + ")"
            Case "SVH"
                UCParam1.LblTitol.Text = msg(74) + "(" + txt(60) + ")"
                UCParam2.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam3.LblTitol.Text = msg(77) + "(" + txt(67) + ")"
            Case "SVI"
                UCParam1.LblTitol.Text = msg(74) + "(" + txt(67) + ")"
                UCParam2.LblTitol.Text = msg(79) + "(" + txt(60) + ")"
            Case "SVO"
                UCParamCB.LblTitol.Text = msg(215)
                UCParam1.LblTitol.Text = msg(216) + "(" + txt(60) + ")"
                UCParam2.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam3.LblTitol.Text = msg(217) + "(%)"
            Case "SVP"
                UCParamCB.LblTitol.Text = msg(215)
                UCParam1.LblTitol.Text = msg(216) + "(" + txt(60) + ")"
                UCParam2.LblTitol.Text = msg(218) + "(" + txt(60) + ")"
                UCParam3.LblTitol.Text = msg(76) + "(" + txt(49) + ")"
                UCParam4.LblTitol.Text = msg(217) + "(%)"
                UCParam5.LblTitol.Text = msg(219) + "(%)"
        End Select
    End Sub

    ''' <summary>
    ''' Clearing Items resets SelectedIndex to -1, so each combo saves its index before the refill
    ''' and restores it afterward; for example, a selection of 1 stays on item 1.
    ''' </summary>
    Sub TextesCaixes()
        ' Càrrega de valors als controls combo
        Dim i As Integer
        ' Règim de funcionament
        If UcStR.CMBStR.SelectedIndex <> -1 Then
            i = UcStR.CMBStR.SelectedIndex
        Else
            i = -1
        End If
        UcStR.CMBStR.Items.Clear()
        UcStR.CMBStR.Items.Add(txt(29))
        UcStR.CMBStR.Items.Add(txt(28))
        If i <> -1 Then UcStR.CMBStR.SelectedIndex = i
        ' Alarmes
        If UcStR.CMBAlR.SelectedIndex <> -1 Then
            i = UcStR.CMBAlR.SelectedIndex
        Else
            i = -1
        End If
        UcStR.CMBAlR.Items.Clear()
        UcStR.CMBAlR.Items.Add(txt(29))
        UcStR.CMBAlR.Items.Add(txt(28))
        If i <> -1 Then UcStR.CMBAlR.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' Keeps checking after a failure, so every in-use parameter runs its own check; returns True
    ''' when nParams is 0 or less.
    ''' </summary>
    Function controlValParametre() As Boolean
        Dim valorOK As Boolean = True
        If nParams > 0 Then
            If Not UCParam1.controlValParametre(0) Then valorOK = False
        End If
        If nParams > 1 Then
            If Not UCParam2.controlValParametre(0) Then valorOK = False
        End If
        If nParams > 2 Then
            If Not UCParam3.controlValParametre(0) Then valorOK = False
        End If
        If nParams > 3 Then
            If Not UCParam4.controlValParametre(0) Then valorOK = False
        End If
        If nParams > 4 Then
            If Not UCParam5.controlValParametre(0) Then valorOK = False
        End If
        Return valorOK
    End Function

    Private Sub uCMTRele_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sending the panels to the back keeps the other controls drawn on top of them.
        Panel1.SendToBack()
        Panel2.SendToBack()
        Panel3.SendToBack()
        Panel4.SendToBack()
        Panel5.SendToBack()
        ' With nParams = 2, the three lines above UCParam2 hide UCParam5, UCParam4 and UCParam3; a
        ' value of 0 or less also hides UCParam1.
        If nParams < 5 Then UCParam5.Visible = False
        If nParams < 4 Then UCParam4.Visible = False
        If nParams < 3 Then UCParam3.Visible = False
        If nParams < 2 Then UCParam2.Visible = False
        If nParams < 1 Then UCParam1.Visible = False
        UCParamCB.Visible = paramCB
    End Sub

End Class
