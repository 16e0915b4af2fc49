''' <summary>
''' A user control that shows up to four historic readings of the active device, each in its own
''' text box with a caption label. Each vHist setter scales a raw reading by its cteIng constant and
''' 2^14, keeps the result, and writes it to the matching box with the decimals chosen by its nDec
''' field. carregausercontrol sets nParams from TipusDevice(NodeActiu) and shows that many box and
''' label pairs. canviaIdioma fills the captions from msg for the same device type. The reset button
''' writes 0 through the same setters, one for each parameter the device type uses.
''' </summary>
Public Class uCHist
    Inherits System.Windows.Forms.UserControl

#Region " Codi generat per el Disseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Disseñador de Windows Forms requereix esta crida.
        InitializeComponent()

    End Sub

#End Region
    '  Variables
    Public nParams As Integer

    Public nDecP1 As Integer
    Public nDecP2 As Integer
    Public nDecP3 As Integer

    Public cteIngP1 As Integer
    Public cteIngP2 As Integer
    Public cteIngP3 As Integer

    ''' <summary>
    ''' Each valorHistoric field keeps the reading after scaling by cteIng. The division by 10 or
    ''' 100 for nDec is not stored, so a getter returns the value before that division.
    ''' </summary>
    Private valorHistoric1
    Private valorHistoric2
    Private valorHistoric3
    Private valorHistoric4

    ''' <summary>
    ''' Each cteIng/nDec pair belongs to one vHist property. It must be set before that property is
    ''' written, because the setter reads it at once. A cteIng of 0 makes the reading 0 whatever raw
    ''' value comes in.
    ''' </summary>
    Public cteIng1 As Integer
    Public nDec1 As Integer
    Public cteIng2 As Integer
    Public nDec2 As Integer
    Public cteIng3 As Integer
    Public nDec3 As Integer
    Public cteIng4 As Integer
    Public nDec4 As Integer

    ' To show value1 in control
    Property vHist1()
        Get
            Return valorHistoric1
        End Get
        Set(ByVal Value)
            ' Worked example: with cteIng1 = 1000 and Hex2Dec returning 8192, the value is 1000 *
            ' 8192 / 16384 = 500. The / operator gives a floating result, so fractions are kept.
            valorHistoric1 = cteIng1 * (Hex2Dec(Value) / (2 ^ 14))     ' Unitats (p.e. ppm)
            ' nDec1 picks the shown decimals by dividing by 10 or 100. With 500 and nDec1 = 1 the
            ' box shows "50.0". If nDec1 is not 0, 1 or 2, the field is still updated but TBHist1
            ' keeps its old text.
            Select Case nDec1
                Case 0
                    TBHist1.Text = Format(valorHistoric1, "0.")
                Case 1
                    TBHist1.Text = Format(valorHistoric1 / 10, "0.0")
                Case 2
                    TBHist1.Text = Format(valorHistoric1 / 100, "0.00")
            End Select
        End Set
    End Property
    ' To show value2 in control
    Property vHist2()
        Get
            Return valorHistoric2
        End Get
        Set(ByVal Value)
            ' Same scaling as vHist1, using cteIng2 and nDec2, written to TBHist2.
            valorHistoric2 = cteIng2 * (Hex2Dec(Value) / (2 ^ 14))     ' Unitats (p.e. ppm)
            Select Case nDec2
                Case 0
                    TBHist2.Text = Format(valorHistoric2, "0.")
                Case 1
                    TBHist2.Text = Format(valorHistoric2 / 10, "0.0")
                Case 2
                    TBHist2.Text = Format(valorHistoric2 / 100, "0.00")
            End Select
        End Set
    End Property
    ' To show value3 in control
    Property vHist3()
        Get
            Return valorHistoric3
        End Get
        Set(ByVal Value)
            ' Same scaling as vHist1, using cteIng3 and nDec3, written to TBHist3.
            valorHistoric3 = cteIng3 * (Hex2Dec(Value) / (2 ^ 14))     ' Unitats (p.e. ppm)
            Select Case nDec3
                Case 0
                    TBHist3.Text = Format(valorHistoric3, "0.")
                Case 1
                    TBHist3.Text = Format(valorHistoric3 / 10, "0.0")
                Case 2
                    TBHist3.Text = Format(valorHistoric3 / 100, "0.00")
            End Select
        End Set
    End Property
    ' To show value4 in control
    Property vHist4()
        Get
            Return valorHistoric4
        End Get
        Set(ByVal Value)
            ' Same scaling as vHist1, using cteIng4 and nDec4, written to TBHist4.
            valorHistoric4 = cteIng4 * (Hex2Dec(Value) / (2 ^ 14))     ' Unitats (p.e. ppm)
            Select Case nDec4
                Case 0
                    TBHist4.Text = Format(valorHistoric4, "0.")
                Case 1
                    TBHist4.Text = Format(valorHistoric4 / 10, "0.0")
                Case 2
                    TBHist4.Text = Format(valorHistoric4 / 100, "0.00")
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Sets the title and the caption of each shown parameter from the msg table, based on the
    ''' active device's type. Labels for parameters the type does not use are left untouched.
    ''' </summary>
    Sub canviaIdioma()
        ' All three language branches assign the same msg indices, so the language only changes
        ' through the text msg holds. An Idioma value outside these three leaves every label as it
        ' was.
        Select Case Idioma
            Case "ENGLISH"
                LblTitol.Text = msg(173)
                ' The captions assigned for each type match the number of parameters
                ' carregausercontrol gives that type: four for SAA, SAC and SVA, two for SAB and
                ' SAD, three for SVH and SVO.
                Select Case TipusDevice(NodeActiu)
                    Case "SAA", "SAC" ' He tret el sensor SAF
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SAB", "SAD"
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(178)
                    Case "SAJ"
                        LblMagnitud1.Text = msg(174)
                    ' SNI, and SVP further down, get only the title, since no parameter is shown
                    ' for them.
                    Case "SNI"
                    Case "SVA"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SVC"
                        LblMagnitud1.Text = msg(179)
                    Case "SVH"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                    Case "SVI"
                        LblMagnitud1.Text = msg(179)
                    Case "SVO"
                        LblMagnitud1.Text = msg(180)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(181)
                    Case "SVP"
                    Case "SHA"
                        LblMagnitud1.Text = msg(182)
                    Case "SHG"
                        LblMagnitud1.Text = msg(183)
                End Select
            Case "ESPAÑOL"
                LblTitol.Text = msg(173)
                Select Case TipusDevice(NodeActiu)
                    Case "SAA", "SAC"
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SAB", "SAD"
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(178)
                    Case "SAJ"
                        LblMagnitud1.Text = msg(174)
                    Case "SNI"
                    Case "SVA"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SVC"
                        LblMagnitud1.Text = msg(179)
                    Case "SVH"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                    Case "SVI"
                        LblMagnitud1.Text = msg(179)
                    Case "SVO"
                        LblMagnitud1.Text = msg(180)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(181)
                    Case "SVP"
                    Case "SHA"
                        LblMagnitud1.Text = msg(182)
                    Case "SHG"
                        LblMagnitud1.Text = msg(183)
                End Select
            Case "CATALA"
                LblTitol.Text = msg(173)
                Select Case TipusDevice(NodeActiu)
                    Case "SAA", "SAC"
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SAB", "SAD"
                        LblMagnitud1.Text = msg(174)
                        LblMagnitud2.Text = msg(178)
                    Case "SAJ"
                        LblMagnitud1.Text = msg(174)
                    Case "SNI"
                    Case "SVA"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                        LblMagnitud4.Text = msg(177)
                    Case "SVC"
                        LblMagnitud1.Text = msg(179)
                    Case "SVH"
                        LblMagnitud1.Text = msg(179)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(176)
                    Case "SVI"
                        LblMagnitud1.Text = msg(179)
                    Case "SVO"
                        LblMagnitud1.Text = msg(180)
                        LblMagnitud2.Text = msg(175)
                        LblMagnitud3.Text = msg(181)
                    Case "SVP"
                    Case "SHA"
                        LblMagnitud1.Text = msg(182)
                    Case "SHG"
                        LblMagnitud1.Text = msg(183)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Sets nParams from the active device type, then makes visible as many box and label pairs as
    ''' nParams asks for.
    ''' </summary>
    Sub carregausercontrol()

        ' SNI, SVP and any type not listed leave nParams as it was before, which is 0 on the first
        ' call because the field is an Integer.
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                nParams = 4
            Case "SAB"
                nParams = 2
            Case "SAC"
                nParams = 4
            Case "SAD"
                nParams = 2
            Case "SAJ"
                nParams = 1
            Case "SNI"
            Case "SVA"
                nParams = 4
            Case "SVC"
                nParams = 1
            Case "SVH"
                nParams = 3
            Case "SVI"
                nParams = 1
            Case "SVO"
                nParams = 3
            Case "SVP"
            Case "SHA"
                nParams = 1
            Case "SHG"
                nParams = 1
        End Select
        ' Mostrem els parametres corresponents
        If nParams > 3 Then
            ' The tests are cumulative: nParams = 3 passes the tests for 2, 1 and 0 as well, so
            ' pairs 1 to 3 show. The shown code only sets Visible to True here.
            TBHist4.Visible = True
            LblMagnitud4.Visible = True
        End If
        If nParams > 2 Then
            TBHist3.Visible = True
            LblMagnitud3.Visible = True
        End If
        If nParams > 1 Then
            TBHist2.Visible = True
            LblMagnitud2.Visible = True
        End If
        If nParams > 0 Then
            TBHist1.Visible = True
            LblMagnitud1.Visible = True
        End If
    End Sub

    Private Sub uCHist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Clears the shown readings by writing 0 through each vHist setter the device type uses. The
    ''' value shown is then 0 scaled and formatted like any other reading, and the number of setters
    ''' matches nParams for that type.
    ''' </summary>
    Private Sub BtnResetHistoric_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnResetHistoric.Click
        Select Case TipusDevice(NodeActiu)
            Case "SAA"
                vHist1 = 0
                vHist2 = 0
                vHist3 = 0
                vHist4 = 0
            Case "SAB"
                vHist1 = 0
                vHist2 = 0
            Case "SAC"
                vHist1 = 0
                vHist2 = 0
                vHist3 = 0
                vHist4 = 0
            Case "SAD"
                vHist1 = 0
                vHist2 = 0
            Case "SAJ"
                vHist1 = 0
            Case "SNI"
                ' SNI has no historic parameters, so there is nothing to reset. SVP is handled the
                ' same way below, and a type not listed falls through without any change.
                Exit Sub
            Case "SVA"
                vHist1 = 0
                vHist2 = 0
                vHist3 = 0
                vHist4 = 0
            Case "SVC"
                vHist1 = 0
            Case "SVH"
                vHist1 = 0
                vHist2 = 0
                vHist3 = 0
            Case "SVI"
                vHist1 = 0
            Case "SVO"
                vHist1 = 0
                vHist2 = 0
                vHist3 = 0
            Case "SVP"
                Exit Sub
            Case "SHA"
                vHist1 = 0
            Case "SHG"
                vHist1 = 0
        End Select
    End Sub
End Class
