''' <summary>
''' Drives a panel of six numbered parameter boxes with their labels. carregausercontrol enables the
''' first N boxes, where N comes from fSNI(NodeActiu).vModuls. Each box turns bold while it has
''' focus. On leaving, the box goes back to regular and is passed to controlValParametre, which
''' checks it against its neighbours' text through General.controlNewDades and marks a failure in
''' red. The two fonts are built in Load and disposed in Disposed, and canviaIdioma sets the title
''' text.
''' </summary>
Public Class uC6Moduls
    ''' <summary>
    ''' Read from the control's font in Load, where the bold and regular fonts used by the Enter and
    ''' Leave handlers are built from it, so Load must run before any box gets focus.
    ''' </summary>
    Dim origFontSize As Single
    Dim fontBold As Font
    Dim fontRegular As Font

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' All three recognised languages assign the same message index 170. Any other value of Idioma
    ''' leaves the title as it was.
    ''' </summary>
    Public Sub canviaIdioma()
        'pels casos de canviar idioma generals per totes les classes
        Dim vIdioma As String
        vIdioma = Idioma

        Select Case vIdioma
            Case "CATALA"
                LblTitol.Text = Idiomes.msg(170)
            Case "ESPAÑOL"
                LblTitol.Text = Idiomes.msg(170)
            Case "ENGLISH"
                LblTitol.Text = Idiomes.msg(170)
        End Select
    End Sub


    ''' <summary>
    ''' Each box and its label are enabled only when vModuls exceeds the box's position minus one.
    ''' With vModuls = 3, boxes 1 to 3 are enabled and 4 to 6 are disabled. Zero or a negative value
    ''' disables all six, and 6 or more enables all six. NodeActiu must already index a valid fSNI
    ''' entry.
    ''' </summary>
    Public Sub carregausercontrol()


        '--controles els enable
        If fSNI(NodeActiu).vModuls > 0 Then
            TBProp1.Enabled = True
            LblProp1.Enabled = True
        Else
            TBProp1.Enabled = False
            LblProp1.Enabled = False
        End If

        If fSNI(NodeActiu).vModuls > 1 Then
            TBProp2.Enabled = True
            LblProp2.Enabled = True
        Else
            TBProp2.Enabled = False
            LblProp2.Enabled = False
        End If

        If fSNI(NodeActiu).vModuls > 2 Then
            TBProp3.Enabled = True
            LblProp3.Enabled = True
        Else
            TBProp3.Enabled = False
            LblProp3.Enabled = False
        End If

        If fSNI(NodeActiu).vModuls > 3 Then
            TBProp4.Enabled = True
            LblProp4.Enabled = True
        Else
            TBProp4.Enabled = False
            LblProp4.Enabled = False

        End If

        If fSNI(NodeActiu).vModuls > 4 Then
            TBProp5.Enabled = True
            LblProp5.Enabled = True

        Else
            TBProp5.Enabled = False
            LblProp5.Enabled = False

        End If

        If fSNI(NodeActiu).vModuls > 5 Then
            TBProp6.Enabled = True
            LblProp6.Enabled = True

        Else
            TBProp6.Enabled = False
            LblProp6.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' General.controlNewDades receives the slot's label text, its box, the preceding box's text,
    ''' the following box's text and 1. A True result counts as a failure. Only the requested slot
    ''' is recoloured. An ord outside 1 to 6 matches no case and returns True without changing
    ''' anything.
    ''' </summary>
    Public Function controlValParametre(ByVal ord As Integer) As Boolean

        Dim blnvalida As Boolean = True
        ' normals  

        Select Case ord
            Case 1

                ' Slot 1 has no preceding box, so the literal "0" is passed in that position.
                If General.controlNewDades(LblProp1.Text, TBProp1, "0", TBProp2.Text, 1) = True Then
                    ' On a failure the box is shown white on red and the function returns False.
                    TBProp1.BackColor = Color.Red
                    TBProp1.ForeColor = Color.White
                    blnvalida = False
                Else
                    ' Resetting to the system window colours clears an earlier red marking once
                    ' the value passes.
                    TBProp1.BackColor = System.Drawing.SystemColors.Window
                    TBProp1.ForeColor = System.Drawing.SystemColors.WindowText
                End If

            Case 2

                If General.controlNewDades(LblProp2.Text, TBProp2, TBProp1.Text, TBProp3.Text, 1) = True Then
                    TBProp2.BackColor = Color.Red
                    TBProp2.ForeColor = Color.White
                    blnvalida = False
                Else
                    TBProp2.BackColor = System.Drawing.SystemColors.Window
                    TBProp2.ForeColor = System.Drawing.SystemColors.WindowText
                End If


            Case 3

                If General.controlNewDades(LblProp3.Text, TBProp3, TBProp2.Text, TBProp4.Text, 1) = True Then
                    TBProp3.BackColor = Color.Red
                    TBProp3.ForeColor = Color.White
                    blnvalida = False
                Else
                    TBProp3.BackColor = System.Drawing.SystemColors.Window
                    TBProp3.ForeColor = System.Drawing.SystemColors.WindowText
                End If


            Case 4

                If General.controlNewDades(LblProp4.Text, TBProp4, TBProp3.Text, TBProp5.Text, 1) = True Then
                    TBProp4.BackColor = Color.Red
                    TBProp4.ForeColor = Color.White
                    blnvalida = False
                Else
                    TBProp4.BackColor = System.Drawing.SystemColors.Window
                    TBProp4.ForeColor = System.Drawing.SystemColors.WindowText
                End If

            Case 5

                If General.controlNewDades(LblProp5.Text, TBProp5, TBProp4.Text, TBProp6.Text, 1) = True Then
                    TBProp5.BackColor = Color.Red
                    TBProp5.ForeColor = Color.White
                    blnvalida = False
                Else
                    TBProp5.BackColor = System.Drawing.SystemColors.Window
                    TBProp5.ForeColor = System.Drawing.SystemColors.WindowText
                End If

            Case 6
                ' Slot 6 has no following box, so the computed text CStr(1000 / General.exp10(1))
                ' is passed in the following-neighbour position.
                If General.controlNewDades(LblProp6.Text, TBProp6, TBProp5.Text, CStr(1000 / General.exp10(1)), 1) = True Then
                    TBProp6.BackColor = Color.Red
                    TBProp6.ForeColor = Color.White
                    blnvalida = False
                Else
                    TBProp6.BackColor = System.Drawing.SystemColors.Window
                    TBProp6.ForeColor = System.Drawing.SystemColors.WindowText
                End If


        End Select

        Return blnvalida
    End Function

    Private Sub uC6Moduls_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both fonts take the control's current size and differ only in style, so focus changes
        ' never resize the text.
        origFontSize = MyBase.Font.Size
        fontBold = New Font("VERDANA", origFontSize, FontStyle.Bold)
        fontRegular = New Font("VERDANA", origFontSize, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' The control created both fonts, so it releases them here. The Nothing checks cover a
    ''' disposal that happens before Load has run.
    ''' </summary>
    Private Sub uC6Moduls_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If fontBold IsNot Nothing Then fontBold.Dispose()
        If fontRegular IsNot Nothing Then fontRegular.Dispose()
    End Sub
    ''' <summary>
    ''' The bold font marks the box that currently has focus; fontBold is Nothing until Load has
    ''' run.
    ''' </summary>
    Private Sub TBProp1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp1.Enter
        TBProp1.Font = fontBold
    End Sub

    ''' <summary>
    ''' The regular font is restored before validating. The Boolean result is discarded, so the only
    ''' feedback is the box's colours.
    ''' </summary>
    Private Sub TBProp1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp1.Leave
        TBProp1.Font = fontRegular
        controlValParametre(1)
    End Sub

    Private Sub TBProp2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp2.Enter
        TBProp2.Font = fontBold
    End Sub

    ''' <summary>
    ''' Only the box being left is rechecked. Box 1 and box 3 are not revalidated, even though their
    ''' checks use this box's text.
    ''' </summary>
    Private Sub TBProp2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp2.Leave
        TBProp2.Font = fontRegular
        controlValParametre(2)
    End Sub
    Private Sub TBProp3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp3.Enter
        TBProp3.Font = fontBold
    End Sub

    ''' <summary>
    ''' Box 3 is checked against the current text of boxes 2 and 4.
    ''' </summary>
    Private Sub TBProp3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp3.Leave
        TBProp3.Font = fontRegular
        controlValParametre(3)

    End Sub
    Private Sub TBProp4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp4.Enter
        TBProp4.Font = fontBold
    End Sub

    ''' <summary>
    ''' Box 4 is checked against the current text of boxes 3 and 5.
    ''' </summary>
    Private Sub TBProp4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp4.Leave
        TBProp4.Font = fontRegular
        controlValParametre(4)

    End Sub
    Private Sub TBProp5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp5.Enter
        TBProp5.Font = fontBold
    End Sub

    ''' <summary>
    ''' Box 5 is checked against the current text of boxes 4 and 6.
    ''' </summary>
    Private Sub TBProp5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp5.Leave
        TBProp5.Font = fontRegular
        controlValParametre(5)

    End Sub
    Private Sub TBProp6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp6.Enter
        TBProp6.Font = fontBold
    End Sub

    ''' <summary>
    ''' Box 6 is checked against box 5's text and the computed value passed in controlValParametre's
    ''' case 6.
    ''' </summary>
    Private Sub TBProp6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBProp6.Leave
        TBProp6.Font = fontRegular
        controlValParametre(6)

    End Sub

End Class
