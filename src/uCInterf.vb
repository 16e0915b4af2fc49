' A user control whose labels and three drop-down lists are filled with text from the msg and txt
' lookups. canviaIdioma sets the five label captions from msg entries 197 to 201. TextesCaixes
' rebuilds the lock, refresh and screen lists and keeps each list's selected position across the
' rebuild. The screen list's contents depend on TipusDevice and Model at index NodeActiu, so
' TextesCaixes has to run again after NodeActiu, the device data or the txt texts change for the
' lists to match. The class only reads Idioma, msg, txt, TipusDevice, NodeActiu and Model; it
' never sets them.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.Windows.Forms

Public Class uCInterf

    Public Sub New()

        ' The base control is constructed first, then InitializeComponent creates the labels and
        ' lists that the other methods write to.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each listed value of Idioma sets the same five captions from msg(197) through msg(201). Any
    ''' other value, including different letter case such as "Catala" under the default binary
    ''' string compare, matches no branch and leaves the captions as they were.
    ''' </summary>
    Public Sub canviaIdioma()
        Select Case Idioma
            Case "CATALA"
                LblTitol.Text = msg(197)
                LblIdioma.Text = msg(198)
                LblBloqueig.Text = msg(199)
                LblPantalla.Text = msg(200)
                LblRefresc.Text = msg(201)
            Case "ESPAÑOL"
                LblTitol.Text = msg(197)
                LblIdioma.Text = msg(198)
                LblBloqueig.Text = msg(199)
                LblPantalla.Text = msg(200)
                LblRefresc.Text = msg(201)
            Case "ENGLISH"
                LblTitol.Text = msg(197)
                LblIdioma.Text = msg(198)
                LblBloqueig.Text = msg(199)
                LblPantalla.Text = msg(200)
                LblRefresc.Text = msg(201)
        End Select
    End Sub

    ''' <summary>
    ''' Each list's index is read before Items.Clear, because clearing resets SelectedIndex to -1.
    ''' It is written back after the new items are added, so the user's choice survives a change of
    ''' text.
    ''' </summary>
    Public Sub TextesCaixes()
        Dim n As Integer

        If CMBBloqueig.SelectedIndex <> -1 Then
            n = CMBBloqueig.SelectedIndex
        Else
            n = -1
        End If
        CMBBloqueig.Items.Clear()
        CMBBloqueig.Items.Add(txt(20))
        CMBBloqueig.Items.Add(txt(21))
        If n <> -1 Then CMBBloqueig.SelectedIndex = n

        If CMBRefresc.SelectedIndex <> -1 Then
            n = CMBRefresc.SelectedIndex
        Else
            n = -1
        End If
        CMBRefresc.Items.Clear()
        ' The rates double at each step, so index i stands for 2^i per second; for example, index
        ' 2 is "4/s".
        CMBRefresc.Items.Add("1/s")
        CMBRefresc.Items.Add("2/s")
        CMBRefresc.Items.Add("4/s")
        CMBRefresc.Items.Add("8/s")
        If n <> -1 Then CMBRefresc.SelectedIndex = n

        If CMBPantalla.SelectedIndex <> -1 Then
            n = CMBPantalla.SelectedIndex
        Else
            n = -1
        End If

        ' The list's items are chosen by the device type at NodeActiu. A type that is not listed
        ' leaves the screen list as it was, and its saved index is put back at the end.
        Select Case TipusDevice(NodeActiu)
            Case "SAA", "SAC"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(13))
                CMBPantalla.Items.Add(txt(5))
                CMBPantalla.Items.Add(txt(6))
            Case "SAB"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                ' Only this model gets two entries here, which gives four items in total; every
                ' other SAB model gets three.
                If Model(NodeActiu).ToUpper = "SAB93A0011A" Then
                    CMBPantalla.Items.Add(txt(13) & "(A)")
                    CMBPantalla.Items.Add(txt(13) & "(mA)")
                Else
                    ' With three items, the txt(7) entry sits at index 2 instead of 3. A saved
                    ' index 3, such as one from the four-item layout, is therefore moved to 2 so
                    ' that it still points at the same entry.
                    If n = 3 Then n = 2
                    CMBPantalla.Items.Add(txt(13))
                End If
                CMBPantalla.Items.Add(txt(7))
                If n <> -1 Then CMBPantalla.SelectedIndex = n
            Case "SAD"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(13))
                CMBPantalla.Items.Add(txt(4))
                CMBPantalla.Items.Add(txt(7))
            ' These types keep the existing items unchanged, and the final restore reselects the
            ' saved index in that unchanged list.
            Case "SAJ", "SNI"

            Case "SVA", "SVH"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(4))
                CMBPantalla.Items.Add(txt(5))
                CMBPantalla.Items.Add(txt(6))
            Case "SVC", "SVI"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(4))
                CMBPantalla.Items.Add(txt(7))

            Case "SVO"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(30))
                CMBPantalla.Items.Add(txt(31))
                CMBPantalla.Items.Add(txt(32))
                CMBPantalla.Items.Add(txt(5))
                CMBPantalla.Items.Add(txt(37))
                CMBPantalla.Items.Add(txt(39))

            Case "SVP"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(30))
                CMBPantalla.Items.Add(txt(31))
                CMBPantalla.Items.Add(txt(32))
                CMBPantalla.Items.Add(txt(33))
                CMBPantalla.Items.Add(txt(34))
                CMBPantalla.Items.Add(txt(35))
                CMBPantalla.Items.Add(txt(5))
                CMBPantalla.Items.Add(txt(37))
                CMBPantalla.Items.Add(txt(38))
                CMBPantalla.Items.Add(txt(39))
            Case "SHA"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(14))
            Case "SHG"
                CMBPantalla.Items.Clear()
                CMBPantalla.Items.Add(txt(0))
                CMBPantalla.Items.Add(txt(15))
        End Select
        ' This runs after every branch, so for SAB the index is set a second time, to the same
        ' value.
        If n <> -1 Then CMBPantalla.SelectedIndex = n
    End Sub

    Private Sub uCInterficie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub CMBIdioma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBIdioma.SelectedIndexChanged

    End Sub

    Private Sub CMBPantalla_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBPantalla.SelectedIndexChanged

    End Sub

    Private Sub CMBBloqueig_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBBloqueig.SelectedIndexChanged

    End Sub

    Private Sub CMBRefresc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMBRefresc.SelectedIndexChanged

    End Sub
End Class
