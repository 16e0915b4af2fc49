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
    End Sub

    ''' <summary>
    ''' SAB: current and ripple, as UCMTRL titles them. SAB93A0011A also reads the DC current in
    ''' mA as its second reading, so the ripple moves to the third row.
    ''' </summary>
    Sub loadinguCDisplaySAB()
        PnlVal01.Visible = True
        PnlVal02.Visible = True
        PnlVal04.Visible = False
        PnlVal05.Visible = False
        PnlVal06.Visible = False
        PnlVal07.Visible = False
        PnlVal08.Visible = False
        PnlVal09.Visible = False
        PnlVal10.Visible = False

        LblMag01.Text = msg(75)
        LblUnit01.Text = txt(57)
        If Model(NodeActiu).ToUpper = "SAB93A0011A" Then
            LblMag02.Text = msg(75)
            LblUnit02.Text = txt(59)
            LblMag03.Text = msg(79)
            LblUnit03.Text = txt(48)
            PnlVal03.Visible = True
        Else
            LblMag02.Text = msg(79)
            LblUnit02.Text = txt(48)
            PnlVal03.Visible = False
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
