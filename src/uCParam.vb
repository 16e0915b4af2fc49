''' <summary>
''' A user control for editing one parameter's limit values: a min pair (TBMinDet, TBMinRep) and a
''' max pair (TBMaxDet, TBMaxRep), shown against the outer limits vMin and vMax in two labels.
''' Callers set cteIng and nDec first, then the properties. The four pair setters convert their
''' input and write it, formatted, into the text boxes. Leaving any text box runs
''' controlValParametre, which colors bad fields red and reports overall validity. paramMxMn chooses
''' whether the min pair is shown and checked at all; it must be set before Load to hide the min
''' controls.
''' </summary>
Public Class uCParam

#Region "         Variables"
    ''' <summary>
    ''' Raw values behind the properties. The limit fields keep what was assigned; the four pair
    ''' fields keep the value after scaling by cteIng.
    ''' </summary>
    Private valorMin As Object
    Private valorMinDet As Object
    Private valorMinRep As Object
    Private valorMaxRep As Object
    Private valorMaxDet As Object
    Private valorMax As Object
    Public paramMxMn As Boolean = True            'true: usuari escull dades màx I mín / false: només dades màxims
    ''' <summary>
    ''' Multiplier applied in every pair setter. Set it before assigning vMinDet, vMinRep, vMaxDet
    ''' or vMaxRep, because each setter reads it at assignment time.
    ''' </summary>
    Public cteIng As Integer
    ''' <summary>
    ''' Decimal count for display: 0, 1 or 2 divides the stored value by 1, 10 or 100. With any
    ''' other value the setters store the value but leave the text unchanged.
    ''' </summary>
    Public nDec As Integer
    Private origFontSize As Single
    ''' <summary>
    ''' Built in Load from the control's own font size, then swapped in on Enter and Leave. They
    ''' stay Nothing until Load has run.
    ''' </summary>
    Private fontNegreta As Font
    Private fontNormal As Font
#End Region

#Region "      Constructor"
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call

    End Sub
#End Region

#Region "        Propietats"

    ''' <summary>
    ''' Outer lower limit, shown in LblExtInf. controlValParametre also uses it, divided by
    ''' General.exp10(nDec), as a reference for TBMinDet, and for TBMaxRep when paramMxMn is False.
    ''' </summary>
    Public Property vMin() As Object
        '---cridat per deUCompresor
        Get
            vMin = valorMin
        End Get
        Set(ByVal Value As Object)
            valorMin = Value
            Select Case nDec
                Case 0
                    Me.LblExtInf.Text = Format((valorMin), "0.")
                Case 1
                    Me.LblExtInf.Text = Format((valorMin / 10), "0.0")
                Case 2
                    Me.LblExtInf.Text = Format((valorMin / 100), "0.00")
            End Select
        End Set

    End Property

    ''' <summary>
    ''' Outer upper limit, shown in LblExtSup and used as a reference for TBMaxDet in
    ''' controlValParametre.
    ''' </summary>
    Public Property vMax() As Object
        '---cridat per deUCompresor
        Get
            vMax = valorMax
        End Get
        Set(ByVal Value As Object)
            valorMax = Value
            Select Case nDec
                Case 0
                    Me.LblExtSup.Text = Format((valorMax), "0.")
                Case 1
                    Me.LblExtSup.Text = Format((valorMax / 10), "0.0")
                Case 2
                    Me.LblExtSup.Text = Format((valorMax / 100), "0.00")
            End Select
        End Set

    End Property
    ''' <summary>
    ''' The four pair setters share one pattern. The input is turned into a string, passed to
    ''' General.Hex2Dec, divided by 16384 and multiplied by cteIng. The getter returns that scaled
    ''' result, not the assigned input.
    ''' </summary>
    Public Property vMinDet() As Object
        '---cridat per deUCompresor
        Get
            vMinDet = valorMinDet
        End Get
        Set(ByVal Value As Object)
            ' Worked example: with cteIng = 100 and Hex2Dec returning 8192, the stored value is
            ' 100 * 8192 / 16384 = 50. With nDec = 1 the box then shows "5.0".
            valorMinDet = cteIng * (General.Hex2Dec(CStr(Value)) / 16384)
            Select Case nDec
                Case 0
                    Me.TBMinDet.Text = Format((valorMinDet), "0.")
                Case 1
                    Me.TBMinDet.Text = Format((valorMinDet / 10), "0.0")
                Case 2
                    Me.TBMinDet.Text = Format((valorMinDet / 100), "0.00")
            End Select
        End Set

    End Property
    Public Property vMinRep() As Object
        '---cridat per deUCompresor
        Get
            vMinRep = valorMinRep
        End Get
        Set(ByVal Value As Object)
            valorMinRep = cteIng * (General.Hex2Dec(CStr(Value)) / 16384)
            Select Case nDec
                Case 0
                    Me.TBMinRep.Text = Format((valorMinRep), "0.")
                Case 1
                    Me.TBMinRep.Text = Format((valorMinRep / 10), "0.0")
                Case 2
                    Me.TBMinRep.Text = Format((valorMinRep / 100), "0.00")
            End Select
        End Set

    End Property
    Public Property vMaxRep() As Object
        '---cridat per deUCompresor
        Get
            vMaxRep = valorMaxRep
        End Get
        Set(ByVal Value As Object)
            valorMaxRep = cteIng * (General.Hex2Dec(CStr(Value)) / 16384)
            Select Case nDec
                Case 0
                    Me.TBMaxRep.Text = Format((valorMaxRep), "0.")
                Case 1
                    Me.TBMaxRep.Text = Format((valorMaxRep / 10), "0.0")
                Case 2
                    Me.TBMaxRep.Text = Format((valorMaxRep / 100), "0.00")
            End Select
        End Set
    End Property
    Public Property vMaxDet() As Object
        '---cridat per deUCompresor
        Get
            vMaxDet = valorMaxDet
        End Get
        Set(ByVal Value As Object)
            valorMaxDet = cteIng * (General.Hex2Dec(CStr(Value)) / 16384)
            Select Case nDec
                Case 0
                    Me.TBMaxDet.Text = Format((valorMaxDet), "0.")
                Case 1
                    Me.TBMaxDet.Text = Format((valorMaxDet / 10), "0.0")
                Case 2
                    Me.TBMaxDet.Text = Format((valorMaxDet / 100), "0.00")
            End Select
        End Set
    End Property

#End Region

#Region "      Procediments i Funcions"

    ''' <summary>
    ''' Fonts are derived from the control's current font size, so both styles match what the
    ''' designer set.
    ''' </summary>
    Private Sub uCParam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'guarda el tamany de la tipograia de el textbox
        origFontSize = Me.Font.Size
        fontNegreta = New Font("VERDANA", Me.origFontSize, FontStyle.Bold)
        fontNormal = New Font("VERDANA", Me.origFontSize, FontStyle.Regular)

        ' When only max values are wanted, the min checkbox and both min boxes are hidden. This
        ' check runs once, at Load, so changing paramMxMn afterwards does not show or hide them.
        If Not paramMxMn Then
            Me.CBMin.Visible = False
            Me.TBMinDet.Visible = False
            Me.TBMinRep.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Each checkbox enables or disables its own pair of text boxes. They follow the checked state
    ''' only once it changes.
    ''' </summary>
    Private Sub CBMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBMin.CheckedChanged
        Me.TBMinDet.Enabled() = Me.CBMin.Checked
        Me.TBMinRep.Enabled() = Me.CBMin.Checked
    End Sub
    Private Sub CBMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBMax.CheckedChanged
        Me.TBMaxDet.Enabled() = Me.CBMax.Checked
        Me.TBMaxRep.Enabled() = Me.CBMax.Checked
    End Sub

    ''' <summary>
    ''' Checks every field, but ord limits which failures count: 1 = TBMinDet, 2 = TBMinRep, 3 =
    ''' TBMaxRep, 4 = TBMaxDet, 0 = all. A failing field outside ord keeps whatever colors it
    ''' already had and does not affect the result. A passing field is always reset to window
    ''' colors, whatever ord is.
    ''' </summary>
    Public Function controlValParametre(ByVal ord As Integer) As Boolean
        Dim trobat As Boolean = True 'control resultat final (false si s'ha trovat un valor incorrecte)
        ' The min checks run only when paramMxMn is set.
        If paramMxMn = True Then  'Cap a doble control de mxmn
            ' TBMinDet is checked with vMin scaled and TBMinRep's text as the reference values.
            ' The label title and two message texts are joined with dashes to form the name passed
            ' to the check.
            If General.controlNewDades(Me.LblTitol.Text & "-" & Idiomes.msg(222) & "-" & Idiomes.msg(211), Me.TBMinDet, CStr(Me.vMin / General.exp10(Me.nDec)), Me.TBMinRep.Text, Me.nDec) = True Then
                If (ord = 1 Or ord = 0) Then
                    Me.TBMinDet.BackColor = Color.Red
                    Me.TBMinDet.ForeColor = Color.White
                    trobat = False
                End If
            Else
                Me.TBMinDet.BackColor = SystemColors.Window
                Me.TBMinDet.ForeColor = SystemColors.WindowText
            End If
            ' TBMinRep sits between TBMinDet and TBMaxRep, chaining the four boxes in the order
            ' MinDet, MinRep, MaxRep, MaxDet.
            If General.controlNewDades(Me.LblTitol.Text & "-" & Idiomes.msg(223) & "-" & Idiomes.msg(211), Me.TBMinRep, Me.TBMinDet.Text, Me.TBMaxRep.Text, Me.nDec) = True Then
                If (ord = 2 Or ord = 0) Then
                    Me.TBMinRep.BackColor = Color.Red
                    Me.TBMinRep.ForeColor = Color.White
                    trobat = False
                End If
            Else
                Me.TBMinRep.BackColor = SystemColors.Window
                Me.TBMinRep.ForeColor = SystemColors.WindowText
            End If
        End If
        ' The max Det check runs whatever paramMxMn is, with TBMaxRep's text and vMax scaled as
        ' reference values.
        If General.controlNewDades(Me.LblTitol.Text & "-" & Idiomes.msg(222) & "-" & Idiomes.msg(212), Me.TBMaxDet, Me.TBMaxRep.Text, CStr((Me.vMax) / General.exp10(Me.nDec)), Me.nDec) = True Then
            If (ord = 4 Or ord = 0) Then
                Me.TBMaxDet.BackColor = Color.Red
                Me.TBMaxDet.ForeColor = Color.White
                trobat = False
            End If
        Else
            Me.TBMaxDet.BackColor = SystemColors.Window
            Me.TBMaxDet.ForeColor = SystemColors.WindowText
        End If
        ' When the min pair is in use, TBMaxRep uses TBMinRep's text as its lower reference.
        If paramMxMn = True Then  'Cap a doble control de mxmn
            If General.controlNewDades(Me.LblTitol.Text & "-" & Idiomes.msg(223) & "-" & Idiomes.msg(212), Me.TBMaxRep, Me.TBMinRep.Text, Me.TBMaxDet.Text, Me.nDec) = True Then
                If (ord = 3 Or ord = 0) Then
                    Me.TBMaxRep.BackColor = Color.Red
                    Me.TBMaxRep.ForeColor = Color.White
                    trobat = False
                End If
            Else
                Me.TBMaxRep.BackColor = SystemColors.Window
                Me.TBMaxRep.ForeColor = SystemColors.WindowText
            End If
        Else
            ' Without the min pair, TBMaxRep takes vMin scaled as its lower reference instead,
            ' because TBMinRep is hidden.
            If General.controlNewDades(Me.LblTitol.Text & "-" & Idiomes.msg(223) & "-" & Idiomes.msg(212), Me.TBMaxRep, CStr((Me.vMin) / General.exp10(Me.nDec)), Me.TBMaxDet.Text, Me.nDec) = True Then
                If (ord = 3 Or ord = 0) Then
                    Me.TBMaxRep.BackColor = Color.Red
                    Me.TBMaxRep.ForeColor = Color.White
                    trobat = False
                End If
            Else
                Me.TBMaxRep.BackColor = SystemColors.Window
                Me.TBMaxRep.ForeColor = SystemColors.WindowText
            End If
        End If

        ' True only if no counted check, as selected by ord, returned True.
        controlValParametre = trobat

    End Function

#End Region

#Region "    Desar Enter Leave"

    Private Sub TBMinDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMinDet.Enter
        'cuan es rep el focus li posam en negret
        Me.TBMinDet.Font = fontNegreta
    End Sub
    ''' <summary>
    ''' The box returns to the normal font first, then only this field's result is applied (ord 1).
    ''' The return value is ignored here; callers that need the overall verdict call
    ''' controlValParametre(0).
    ''' </summary>
    Private Sub TBMinDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMinDet.Leave
        Me.TBMinDet.Font = fontNormal

        controlValParametre(1)
    End Sub
    Private Sub TBMinRep_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMinRep.Enter
        'cuan es rep el focus li posam en negret
        Me.TBMinRep.Font = fontNegreta
    End Sub
    Private Sub TBMinRep_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMinRep.Leave
        Me.TBMinRep.Font = fontNormal

        controlValParametre(2)
    End Sub
    Private Sub TBMaxDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMaxDet.Enter
        'cuan es rep el focus li posam en negret
        Me.TBMaxDet.Font = fontNegreta
    End Sub
    Private Sub TBMaxDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMaxDet.Leave
        Me.TBMaxDet.Font = fontNormal
        controlValParametre(4)
    End Sub
    Private Sub TBMaxRep_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMaxRep.Enter
        'cuan es rep el focus li posam en negret
        Me.TBMaxRep.Font = fontNegreta
    End Sub
    ''' <summary>
    ''' TBMaxRep uses ord 3, while TBMaxDet above uses 4. The numbers follow controlValParametre's
    ''' mapping, not the order of the handlers.
    ''' </summary>
    Private Sub TBMaxRep_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBMaxRep.Leave
        Me.TBMaxRep.Font = fontNormal

        controlValParametre(3)
    End Sub

#End Region

End Class
