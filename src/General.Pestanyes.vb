' Places user controls on the main window's tabs for the active node (NodeActiu), and handles a
' few menu actions. The layout routines read the node's model string, es420, NumReles and
' TipusDevice to choose which controls appear. They then split the free horizontal space of an 804
' by 474 area, scaled by cteHeight and cteWidth, into equal gaps between the controls, and centre
' them vertically. The remaining routines show the about panel, open a help page for the current
' language, open the options dialog, probe a serial port number and test one character of the
' model string.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Threading.Thread
Imports System
Imports Microsoft.Win32

Partial Module General

    ''' <summary>
    ''' Lays out the general-info control with the optional interface, 420, history and six-module
    ''' controls as columns, with cont+1 equal gaps across the width. Example with interface, 420
    ''' and history: cont is 3, so gap = (804*cteHeight - IG - Intf - max(420, Hist)) / 4. 420 and
    ''' history share the third column at x = 3*gap + IG + Intf, with 420 at sizeY and history below
    ''' it at 2*sizeY + 420 height.
    ''' </summary>
    Public Sub carregaTabPageGeneralGral(ByVal ucIG As uCInfoGral, ByVal ucIntf As uCInterf, ByVal uc420 As uC420, ByVal pHist As Boolean, ByVal ucHist As uCHist, ByVal p6Mod As Boolean, ByVal uc6Mod As uC6Moduls)
        Dim conI As Boolean
        Dim conE As Boolean
        Dim sizeX As Integer
        Dim sizeY As Integer
        Dim cont As Integer
        Dim pXE, pYE, pXH, pYH, pX6, pY6, pXI, pYI As Integer

        ' A model shorter than four characters shows the interface; otherwise a fourth character
        ' of Q or U (either case) hides it.
        If Len(Model(NodeActiu)) >= 4 Then
            If Model(NodeActiu).Substring(3, 1).ToUpper = "Q" Or Model(NodeActiu).Substring(3, 1).ToUpper = "U" Then   'PROTOCOL DIS
                conI = False
            Else    'PROTOCOL RDSI
                conI = True
            End If
        Else    'PROTOCOL RTB
            conI = True
        End If

        If es420(NodeActiu) = True Then
            conE = True
        Else
            conE = False
        End If

        ' sizeY is the top that centres ucIG vertically, and controls in a single row reuse it;
        ' assigning the Double quotient to an Integer rounds it.
        sizeY = (474 * cteWidth - ucIG.Size.Height) / 2
        sizeX = 804 * cteHeight - ucIG.Size.Width

        ' cont counts the columns shown, starting with ucIG.
        cont = 1    'Comptador que utilitzo per saber cuants objectes hi ha
        If conI = True Then    'Comprovem si mostrem la interficie RDSI
            cont += 1
            sizeX -= ucIntf.Size.Width
            ' pHist is tested before p6Mod, so when both are set with the 420, this history branch
            ' is the one taken.
            If conE = True And pHist = True Then 'Comprovem si mostrem la interficie RDSI, el 420 i les historiques
                cont += 1
                ' The wider of the two stacked controls sets the column width taken from the free
                ' space.
                If uc420.Size.Width > ucHist.Size.Width Then
                    sizeX -= uc420.Size.Width
                Else
                    sizeX -= ucHist.Size.Width
                End If
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pXE += ucIntf.Size.Width
                pXH = sizeX * cont
                pXH += ucIG.Size.Width
                pXH += ucIntf.Size.Width
                pYE = sizeY
                pYH = pYE * 2
                pYH += uc420.Size.Height
            ElseIf conE = True And p6Mod = True Then    'Comprovem si mostrem la interficie RDSI, el 420 i 6 moduls
                cont += 1
                If uc420.Size.Width > uc6Mod.Size.Width Then
                    sizeX -= uc420.Size.Width
                Else
                    sizeX -= uc6Mod.Size.Width
                End If
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pXE += ucIntf.Size.Width
                pX6 = sizeX * cont
                pX6 += ucIG.Size.Width
                pX6 += ucIntf.Size.Width
                pYE = sizeY
                pY6 = pYE * 2
                pY6 += uc420.Size.Height
            ElseIf conE = True And pHist = False And p6Mod = False Then 'Comprovem si mostrem la interficie RDSI i el 420
                cont += 1
                sizeX -= uc420.Size.Width
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pXE += ucIntf.Size.Width
                pYE = sizeY
            ElseIf conE = False And pHist = True And p6Mod = False Then   'Comptem si mostrem l'historic mes la interficie RDSI
                cont += 1
                sizeX -= ucHist.Size.Width
                sizeX = sizeX / (cont + 1)
                pXH = sizeX * cont
                pXH += ucIG.Size.Width
                pXH += ucIntf.Size.Width
                pYH = sizeY
            ElseIf conE = False And pHist = False And p6Mod = True Then  'Comptem si mostrem els 6 moduls mes la interficie RDSI
                cont += 1
                sizeX -= uc6Mod.Size.Width
                sizeX = sizeX / (cont + 1)
                pX6 = sizeX * cont
                pX6 += ucIG.Size.Width
                pX6 += ucIntf.Size.Width
                pY6 = sizeY
            Else
                sizeX = sizeX / (cont + 1)
            End If
            ' The interface is always the second column: two gaps plus ucIG's width, e.g. gap 30
            ' and IG 200 give x = 260.
            pXI = sizeX * 2   'Atenent al parell
            pXI += ucIG.Size.Width
        Else
            ' Without the interface, the 420 and history sit side by side rather than stacked, so
            ' cont becomes 3 and history follows the 420 horizontally.
            If conE = True And pHist = True Then    'Comprove si nomes si mostra el 420 i les historiques
                cont += 2
                sizeX -= (uc420.Size.Width + ucHist.Size.Width)
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pXH = sizeX * cont
                pXH += ucIG.Size.Width
                pXH += uc420.Size.Width
                pYE = sizeY
                pYH = sizeY
            ElseIf conE = True And p6Mod = True Then   'Comprove si nomes es mostra el 420 mes els 6 moduls
                cont += 2
                sizeX -= (uc420.Size.Width + uc6Mod.Size.Width)
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pX6 = sizeX * cont
                pX6 += ucIG.Size.Width
                pX6 += uc420.Size.Width
                pYE = sizeY
                pY6 = sizeY
            ElseIf conE = True And pHist = False And p6Mod = False Then   'Comptem nomes si es mostra noma el 420
                cont += 1
                sizeX -= uc420.Size.Width
                sizeX = sizeX / (cont + 1)
                pXE = sizeX * cont
                pXE += ucIG.Size.Width
                pYE = sizeY
            ElseIf conE = False And pHist = True And p6Mod = False Then   'Comptem si nomes es mostra l'historic mes l'info del equip
                cont += 1
                sizeX -= ucHist.Size.Width
                sizeX = sizeX / (cont + 1)
                pXH = sizeX * cont
                pXH += ucIG.Size.Width
                pYH = sizeY
            ElseIf conE = False And pHist = False And p6Mod = True Then    'Comptem si nomes es mostra els 6 moduls mes l'info del equip
                cont += 1
                sizeX -= uc6Mod.Size.Width
                sizeX = sizeX / (cont + 1)
                pX6 = sizeX * cont
                pX6 += ucIG.Size.Width
                pY6 = sizeY
            Else
                sizeX = sizeX / (cont + 1)
            End If
        End If

        ' ucIG sits after the first gap. Only the interface and 420 are hidden here, and nothing
        ' is made visible; ucHist and uc6Mod are only moved.
        ucIG.Location = New Point(sizeX, sizeY)
        If conI = False Then ucIntf.Visible = False
        If conI = True Then ucIntf.Location = New Point(pXI, sizeY)
        If conE = False Then uc420.Visible = False
        If conE = True Then uc420.Location = New Point(pXE, pYE)
        If pHist = True Then ucHist.Location = New Point(pXH, pYH)
        If p6Mod = True Then uc6Mod.Location = New Point(pX6, pY6)


    End Sub
    ''' <summary>
    ''' Numbers the three relay controls 1 to 3 and shows the first NumReles of them, spaced with
    ''' equal gaps. For two relays, gap = (804*cteHeight - w1 - w2) / 3 and the second starts at
    ''' 2*gap + w1. Any other relay count only sets nRele and leaves visibility and positions
    ''' unchanged.
    ''' </summary>
    Public Sub carregaTabMTreballGral(ByVal UCMTRL1 As uCMTRL, ByVal UCMtrl2 As uCMTRL, ByVal UCMtrl3 As uCMTRL)
        Dim pos As Integer
        Dim posx, posx2, posx3 As Integer
        Dim posy, posy2, posy3 As Integer

        posy = (474 * cteWidth - UCMTRL1.Size.Height) / 2
        posy2 = (474 * cteWidth - UCMtrl2.Size.Height) / 2
        posy3 = (474 * cteWidth - UCMtrl3.Size.Height) / 2

        ' nRele is set on all three controls before the count is checked, even on those about to
        ' be hidden.
        UCMTRL1.nRele = 1
        UCMtrl2.nRele = 2
        UCMtrl3.nRele = 3
        Select Case NumReles(NodeActiu)
            Case 1  'Mostrem nomes un rele

                UCMTRL1.Visible = True
                UCMtrl2.Visible = False
                UCMtrl3.Visible = False
                posx = (804 * cteHeight - UCMTRL1.Size.Width) / 2
                UCMTRL1.Location = New Point(posx, posy)

            Case 2  'Mostrem dos reles

                UCMTRL1.Visible = True
                UCMtrl2.Visible = True
                UCMtrl3.Visible = False
                posx = (804 * cteHeight - UCMTRL1.Size.Width - UCMtrl2.Size.Width) / 3
                posx2 = (posx * 2) + UCMTRL1.Size.Width

                UCMTRL1.Location = New Point(posx, posy)
                UCMtrl2.Location = New Point(posx2, posy2)

            Case 3  'Mostrem els tres reles

                UCMTRL1.Visible = True
                UCMtrl2.Visible = True
                UCMtrl3.Visible = True
                posx = (804 * cteHeight - UCMTRL1.Size.Width - UCMtrl2.Size.Width - UCMtrl3.Size.Width) / 4
                posx2 = (posx * 2) + UCMTRL1.Size.Width
                posx3 = (posx * 3) + UCMTRL1.Size.Width + UCMtrl2.Size.Width
                UCMTRL1.Location = New Point(posx, posy)
                UCMtrl2.Location = New Point(posx2, posy2)
                UCMtrl3.Location = New Point(posx3, posy3)
        End Select

    End Sub
    ''' <summary>
    ''' Same relay layout as carregaTabMTreballGral, but it only hides unused controls and never
    ''' sets Visible on the ones it places.
    ''' </summary>
    Public Sub carregaTabTmpGral(ByVal UCTRL1 As uCTRL, ByVal UCTRL2 As uCTRL, ByVal UCTRL3 As uCTRL)
        Dim pos As Integer
        Dim posx, posx2, posx3 As Integer
        Dim posy, posy2, posy3 As Integer

        posy = (474 * cteWidth - UCTRL1.Size.Height) / 2
        posy2 = (474 * cteWidth - UCTRL2.Size.Height) / 2
        posy3 = (474 * cteWidth - UCTRL3.Size.Height) / 2

        UCTRL1.nRele = 1
        UCTRL2.nRele = 2
        UCTRL3.nRele = 3
        Select Case NumReles(NodeActiu)
            Case 1  'Mostrem nomes un rele

                UCTRL2.Visible = False
                UCTRL3.Visible = False
                posx = (804 * cteHeight - UCTRL1.Size.Width) / 2
                UCTRL1.Location = New Point(posx, posy)

            Case 2  'Mostrem dos reles

                UCTRL3.Visible = False
                posx = (804 * cteHeight - UCTRL1.Size.Width - UCTRL2.Size.Width) / 3
                posx2 = (posx * 2) + UCTRL1.Size.Width

                UCTRL1.Location = New Point(posx, posy)
                UCTRL2.Location = New Point(posx2, posy2)

            Case 3  'Mostrem els tres reles

                posx = (804 * cteHeight - UCTRL1.Size.Width - UCTRL2.Size.Width - UCTRL3.Size.Width) / 4
                posx2 = (posx * 2) + UCTRL1.Size.Width
                posx3 = (posx * 3) + UCTRL1.Size.Width + UCTRL2.Size.Width
                UCTRL1.Location = New Point(posx, posy)
                UCTRL2.Location = New Point(posx2, posy2)
                UCTRL3.Location = New Point(posx3, posy3)
        End Select

        'si no es un de shark amago l'arranc i modifico la posicio
        If TipusDevice(NodeActiu) <> "SHA" Then

            ' For a device type other than SHA, the PArranc panels are hidden and PDet and PRep
            ' are respaced inside each control with three equal gaps.
            UCTRL1.PArranc.Visible = False
            UCTRL2.PArranc.Visible = False
            UCTRL3.PArranc.Visible = False

            ' gap = (control height - PDet height - PRep height) / 3; e.g. 300, 100 and 80 give
            ' 40, putting PDet at y 40.
            posy = ((UCTRL1.Size.Height - UCTRL1.PDet.Size.Height) - UCTRL1.PRep.Size.Height) / 3
            posy2 = ((UCTRL2.Size.Height - UCTRL2.PDet.Size.Height) - UCTRL2.PRep.Size.Height) / 3
            posy3 = ((UCTRL3.Size.Height - UCTRL3.PDet.Size.Height) - UCTRL3.PRep.Size.Height) / 3

            ' The X of each panel is kept; only Y changes.
            posx = UCTRL1.PDet.Location.X
            posx2 = UCTRL2.PDet.Location.X
            posx3 = UCTRL3.PDet.Location.X

            UCTRL1.PDet.Location = New Point(posx, posy)
            UCTRL2.PDet.Location = New Point(posx2, posy2)
            UCTRL3.PDet.Location = New Point(posx3, posy3)

            ' This reads PDet's new location, so it must come after the move above; PRep ends at
            ' gap + PDet bottom, e.g. 40 + 140 = 180.
            posy = posy + (UCTRL1.PDet.Location.Y + UCTRL1.PDet.Size.Height)
            posy2 = posy2 + (UCTRL2.PDet.Location.Y + UCTRL2.PDet.Size.Height)
            posy3 = posy3 + (UCTRL3.PDet.Location.Y + UCTRL3.PDet.Size.Height)

            posx = UCTRL1.PRep.Location.X
            posx2 = UCTRL2.PRep.Location.X
            posx3 = UCTRL3.PRep.Location.X

            UCTRL1.PRep.Location = New Point(posx, posy)
            UCTRL2.PRep.Location = New Point(posx2, posy2)
            UCTRL3.PRep.Location = New Point(posx3, posy3)

        End If

    End Sub

    ''' <summary>
    ''' Calls desHabilitaControlsEntrada with True, then shows the presentation panel and its close
    ''' button.
    ''' </summary>
    Public Sub about()

        fPrincipal.desHabilitaControlsEntrada(True)
        fPrincipal.PanelPresentacio.Visible = True
        fPrincipal.BtnSalirAbout.Visible = True

    End Sub
    ''' <summary>
    ''' Opens ayuda.html, help.html or ajuda.html from the ajuda folder under ruta in Internet
    ''' Explorer, chosen by Idioma. Any other Idioma value does nothing, and a failed start shows
    ''' msg(129).
    ''' </summary>
    Public Sub ajuda()
        Try
            Select Case Idioma
                Case "ESPAÑOL"
                    ' The path is wrapped in double quotes so that a ruta containing spaces
                    ' reaches the browser as one argument.
                    System.Diagnostics.Process.Start("IExplore.exe", """" & ruta & "ajuda\ayuda.html""")
                Case "ENGLISH"
                    System.Diagnostics.Process.Start("IExplore.exe", """" & ruta & "ajuda\help.html""")
                Case "CATALA"
                    System.Diagnostics.Process.Start("IExplore.exe", """" & ruta & "ajuda\ajuda.html""")
            End Select
        Catch
            MsgBox(msg(129))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new FormOpcions on each call and shows it modally. With n = 2 it opens on the third
    ''' tab, disables OK, Cancel and the first two tabs, so the user can only work in that tab. Any
    ''' other n opens the default tab with everything enabled.
    ''' </summary>
    Public Sub Opcions(ByVal n As Integer)
        fOpcions = New FormOpcions
        If n = 2 Then
            fOpcions.TabControl.SelectedIndex = n
            fOpcions.BtnCancel.Enabled = False
            fOpcions.BtnOK.Enabled = False
            fOpcions.TabControl.TabPages(0).Enabled = False
            fOpcions.TabControl.TabPages(1).Enabled = False
        End If
        fOpcions.ShowDialog()
    End Sub

    ''' <summary>
    ''' With search True no message box appears and PortCom and PortNumber stay unchanged, so
    ''' callers can probe ports silently; otherwise a valid port becomes the current one. The
    ''' function has no declared type, so it returns an Object holding the Integer code.
    ''' </summary>
    Public Function testComm(ByVal str As String, ByVal search As Boolean) 'Prova el port
        Dim error1 As Boolean

        ' IsNumeric also accepts text such as "3.5", which CInt then rounds to a whole port
        ' number.
        If Not IsNumeric(str) Then
            If search = False Then
                MsgBox(msg(113))    'Error (132) ¡ ERROR ! El valor no és numènic 
            End If
            Return 1
        End If
        Try
            ' The port is set and opened only to prove it is usable; it is closed again below
            ' before success is reported.
            fPrincipal.CanalCom.CommPort = CInt(str)
            fPrincipal.CanalCom.PortOpen = True
        Catch
            error1 = True
            If search = False Then
                MsgBox(msg(103) & str & msg(104))    '(133) ¡ ERROR ! No es pot obrir el port de comunicacions 
            End If
        End Try
        ' This branch is the failed open and returns 2; 0 means the port
        ' opened and was closed again, and 1 means the text was not numeric.
        If error1 = True Then
            Return 2
        Else   'Hi ha un port valid
            ' The port is closed so the probe leaves it free for later use.
            fPrincipal.CanalCom.PortOpen = False
            If search = False Then
                PortCom = str
                PortNumber = CInt(str)
            End If
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns True when the seventh character of the active node's model is 4. CDbl raises an
    ''' exception when that character is not numeric, and Substring does when the model is shorter
    ''' than seven characters.
    ''' </summary>
    Public Function select420Mode()
        If CDbl(Model(NodeActiu).Substring(6, 1)) = 4 Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
