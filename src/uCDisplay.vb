Public Class uCDisplay

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    '  Estat dels relés
    Private estatRL1 As Boolean
    Private estatRL2 As Boolean
    Private estatRL3 As Boolean

    ' Estat del relé 1: True disparat
    Property stRL1() As Boolean
        Get
            Return estatRL1
        End Get
        Set(ByVal Value As Boolean)
            estatRL1 = Value
            mostraEstatRele(LblRL1, Value)
        End Set
    End Property
    ' Estat del relé 2
    Property stRL2() As Boolean
        Get
            Return estatRL2
        End Get
        Set(ByVal Value As Boolean)
            estatRL2 = Value
            mostraEstatRele(LblRL2, Value)
        End Set
    End Property
    ' Estat del relé 3
    Property stRL3() As Boolean
        Get
            Return estatRL3
        End Get
        Set(ByVal Value As Boolean)
            estatRL3 = Value
            mostraEstatRele(LblRL3, Value)
        End Set
    End Property

    Private Sub mostraEstatRele(ByVal lbl As Label, ByVal disparat As Boolean)
        If disparat Then
            lbl.BackColor = System.Drawing.Color.Red
        Else
            lbl.BackColor = System.Drawing.Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' True when at least one reading is ticked to go into the log.
    ''' </summary>
    ReadOnly Property algunaLectura2Log() As Boolean
        Get
            Return CBAdd2LogVal01.Checked Or CBAdd2LogVal02.Checked Or CBAdd2LogVal03.Checked Or _
                   CBAdd2LogVal04.Checked Or CBAdd2LogVal05.Checked Or CBAdd2LogVal06.Checked Or _
                   CBAdd2LogVal07.Checked Or CBAdd2LogVal08.Checked Or CBAdd2LogVal09.Checked Or _
                   CBAdd2LogVal10.Checked
        End Get
    End Property

    Sub canviaIdioma()
        Me.BtnPooling.Text = msg(172)
        Me.LblRL1.Text = msg(213) & "1"
        Me.LblRL2.Text = msg(213) & "2"
        Me.LblRL3.Text = msg(213) & "3"
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal01, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal02, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal03, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal04, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal05, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal06, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal07, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal08, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal09, msg(171))
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal10, msg(171))
        ' Only the rows the family's reading routine fills are shown, each titled with the name and
        ' unit of the parameter it is read from, as UCMTRL titles it. A Nothing leaves a label that
        ' uCInfoGral writes from its combos.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                mostraFiles(3)
                fila(1, msg(75), Nothing)
                fila(2, msg(76), txt(49))
                fila(3, msg(77), txt(59))
            Case "SAB"
                loadinguCDisplaySAB()
            Case "SAC"
                mostraFiles(3)
                fila(1, msg(75), Nothing)
                fila(2, msg(77), txt(59))
                fila(3, msg(76), txt(49))
            Case "SAD"
                mostraFiles(3)
                fila(1, msg(75), Nothing)
                fila(2, msg(74), txt(67))
                fila(3, msg(79), txt(68))
            Case "SAJ"
                mostraFiles(2)
                fila(2, msg(75), txt(59))
            Case "SHA"
                mostraFiles(1)
                fila(1, msg(80), "rpm")
            Case "SHG"
                mostraFiles(1)
                fila(1, msg(81), Nothing)
            Case "SNI"
                ' Below the firmware limit the relay reads the modules only.
                If Versio(NodeActiu).Substring(0, 3) >= vLimitFW_SNI(tDevice(NodeActiu), nGama(NodeActiu), 0) Then
                    mostraFiles(3)
                Else
                    mostraFiles(1)
                End If
                fila(1, msg(78), "")
                fila(2, msg(82), "%")
            Case "SVA", "SVH"
                mostraFiles(3)
                fila(1, msg(74), txt(60))
                fila(2, msg(76), txt(49))
                fila(3, msg(77), txt(67))
            Case "SVC", "SVI"
                mostraFiles(2)
                fila(1, msg(74), txt(67))
                fila(2, msg(79), txt(60))
            Case "SVO"
                mostraFiles(6)
                fila(1, msg(216), txt(60))
                fila(2, msg(216), txt(60))
                fila(3, msg(216), txt(60))
                fila(4, msg(217), "%")
                fila(5, msg(76), txt(49))
                fila(6, msg(215), "")
            Case "SVP"
                mostraFiles(10)
                fila(1, msg(216), txt(60))
                fila(2, msg(216), txt(60))
                fila(3, msg(216), txt(60))
                fila(4, msg(218), txt(60))
                fila(5, msg(218), txt(60))
                fila(6, msg(218), txt(60))
                fila(7, msg(217), "%")
                fila(8, msg(219), "%")
                fila(9, msg(76), txt(49))
                fila(10, msg(215), "")
        End Select
    End Sub

    ' Shows rows 1 to n and hides the rest.
    Private Sub mostraFiles(ByVal n As Integer)
        Dim i As Integer
        For i = 1 To 10
            Controls.Find("PnlVal" & Format(i, "00"), True)(0).Visible = (i <= n)
        Next
    End Sub

    Private Sub fila(ByVal n As Integer, ByVal magnitud As String, ByVal unitat As String)
        If magnitud IsNot Nothing Then Controls.Find("LblMag" & Format(n, "00"), True)(0).Text = magnitud
        If unitat IsNot Nothing Then Controls.Find("LblUnit" & Format(n, "00"), True)(0).Text = unitat
    End Sub

    ''' <summary>
    ''' SAB: current and ripple, as UCMTRL titles them. SAB93A0011A also reads the DC current in
    ''' mA as its second reading, so the ripple moves to the third row.
    ''' </summary>
    Sub loadinguCDisplaySAB()
        fila(1, msg(75), txt(57))
        If Model(NodeActiu).ToUpper = "SAB93A0011A" Then
            mostraFiles(3)
            fila(2, msg(75), txt(59))
            fila(3, msg(79), txt(48))
        Else
            mostraFiles(2)
            fila(2, msg(79), txt(48))
        End If
    End Sub

    ' Lectura continua: en marxa (imatge 1) o aturada (imatge 0). En aturar-la, el
    ' següent tic de TmrPool restableix menús i barres d'eines.
    Private Sub BtnPooling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPooling.Click
        If modePooling = False Then
            modePooling = True
            BtnPooling.ImageIndex = 1
            selConfiguracioLogging(True)
            fPrincipal.desHabilitaControlsEntrada(True)
            peticioRepetirTrama = False
            repetirTrama = False
            fPrincipal.TmrPool.Start()
            fPrincipal.TmrBlinkPool.Start()
        Else
            modePooling = False
            BtnPooling.ImageIndex = 0
        End If
    End Sub
End Class
