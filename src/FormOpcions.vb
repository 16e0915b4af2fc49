' Options dialog where the user picks the interface language and offline or online work. When
' online, the user also picks programming mode or an RS-485 network with a device count, and a
' serial port. Load copies the global mode, device count and port into the controls and lists the
' ports that availableComm reports. The checkbox and radio handlers keep the controls consistent
' while the user edits. BtnOK validates the port and device count, applies the language, switches
' menus and toolbar for the chosen mode, and saves through GuardaConfig. vModeFOnline keeps the
' last online mode so that checking online again restores it.
Imports System.IO.Ports
Imports System.Timers
Imports System.Math
Imports System.Drawing.Color

Public Class FormOpcions

    ''' <summary>
    ''' Copy of vMFuncionament taken in Load, before this dialog changes anything.
    ''' </summary>
    Public vMFuncAnt As String

#Region "Formulari"
    ''' <summary>
    ''' Runs whenever any language radio button changes state and makes OK and the first two tabs
    ''' usable; it does not look at which language was picked.
    ''' </summary>
    Private Sub IdiomaSeleccionat()
        Me.BtnOK.Enabled = True
        Me.TabControl.TabPages.Item(0).Enabled = True
        Me.TabControl.TabPages.Item(1).Enabled = True
    End Sub

    Private Sub FormOpcions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim trobat As Boolean = False, jcounter As Integer, vcmptrobats As Integer = 0

        adaptaSizeScreenForm(Me, False)

        vMFuncAnt = vMFuncionament

        ' Both mode buttons are cleared first so that only the branch below decides which one is
        ' checked; a mode value matching no case leaves them unchecked, and both checkboxes as
        ' well.
        RBMFProgramacio.Checked = False
        RBMFRS485.Checked = False
        Me.txtBNDispositius.Text = vNDispRS485

        'si es OFFLINE només es pot seleccionar el mode de funcionament produccio
        Select Case vMFuncionament
            ' vModeFOnline is set before CBOnline is checked because checking it fires
            ' CBOnline_CheckedChanged, which reads vModeFOnline to choose the radio button.
            Case "MF_PROGRAMACIO"
                vModeFOnline = "MF_PROGRAMACIO"
                Me.CBOnline.Checked = True
                Me.RBMFProgramacio.Checked = True
                Me.txtBNDispositius.Enabled = False
                Me.LblNDispositius.Enabled = False
            ' RS-485 is checked before CBOnline, so when CBOnline_CheckedChanged runs it finds
            ' RBMFRS485 checked and enables the device count box.
            Case "MF_RS485"
                vModeFOnline = "MF_RS485"
                Me.RBMFRS485.Checked = True
                Me.CBOnline.Checked = True
            ' Checking CBOffline fires its handler, which clears CBOnline; vModeFOnline keeps its
            ' earlier value, so switching online later restores that mode. With no port available,
            ' CBOnline is disabled and offline is the only choice.
            Case "MF_OFFLINE"
                Me.CBOffline.Checked = True
                Me.RBMFProgramacio.Enabled = False
                Me.txtBNDispositius.Enabled = False
                Me.LblNDispositius.Enabled = False
                Me.RBMFRS485.Enabled = False
                If Not AnyCommAvailable Then Me.CBOnline.Enabled = False
        End Select

        'traduim el formulari
        canviIdiomaFormulari("FormOpcions", Idioma, 0)

        Me.cbComm.Items.Clear()
        jcounter = 0
        trobat = False
        ' jcounter counts the available ports listed before the one matching PortCom, which is
        ' that port's index in the list. Example: ports 3, 5 and 7 are available and PortCom is
        ' "5"; port 3 adds one, port 5 sets trobat, port 7 adds nothing, so index 1 shows "5".
        For i As Integer = 1 To 60
            'si la comm està disponible l'afagim a la list i comptem el número de ports disponibles
            If availableComm(i) = True Then
                Me.cbComm.Items.Add(i.ToString)
                If i.ToString = PortCom Then trobat = True
                If trobat = False Then jcounter += 1
            End If
        Next

        'si hi ha ports disponibles
        If trobat = False Then jcounter = 0
        ' If PortCom is not among the listed ports, jcounter was reset to 0 and the first listed
        ' port is shown; with no ports the box stays empty and BtnOK skips the port test.
        If Me.cbComm.Items.Count > 0 Then
            Me.cbComm.Text = Me.cbComm.Items.Item(jcounter)
        End If

    End Sub

    ''' <summary>
    ''' Closes without running the validation, language, mode or save steps of BtnOK_Click.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Dim v As Boolean

        ' A non-zero result from testComm counts as failure: the error is shown, the port tab is
        ' brought forward and the dialog stays open with nothing applied.
        If Not (Me.cbComm.SelectedIndex = -1) Then
            If testComm(cbComm.Items.Item(cbComm.SelectedIndex), False) <> 0 Then
                MsgBox(msg(134))
                Me.TabControl.TabPages.Item(1).Select()
                Me.TabControl.TabPages.Item(1).Focus()
                Me.cbComm.SelectAll()
                Me.cbComm.Focus()
                Exit Sub
            End If
        End If

        ' The RS-485 count is checked before the language, the menus or the mode are changed.
        ' GuardaConfig only runs at the end, after every check has passed.
        If Me.CBOffline.Checked <> True AndAlso Me.RBMFRS485.Checked = True Then
            ' Text that is not numeric produces the label's caption followed by msg(113), and a
            ' number above the limit produces msg(109); in both cases focus goes to the device
            ' count box on the first tab.
            If IsNumeric(Me.txtBNDispositius.Text) = True Then
                ' N_MAX_DEVICES is the largest number of devices allowed on the RS-485 network.
                If CType(Me.txtBNDispositius.Text, Double) > N_MAX_DEVICES Then
                    MsgBox(msg(109))
                    Me.TabControl.TabPages.Item(0).Select()
                    Me.TabControl.TabPages.Item(0).Focus()
                    Me.txtBNDispositius.SelectAll()
                    Me.txtBNDispositius.Focus()
                    Exit Sub
                End If
            Else
                MsgBox(Me.LblNDispositius.Text & " " & msg(113))
                Me.TabControl.TabPages.Item(0).Select()
                Me.TabControl.TabPages.Item(0).Focus()
                Me.txtBNDispositius.SelectAll()
                Me.txtBNDispositius.Focus()
                Exit Sub
            End If
        End If

        ' If no language button is checked, Idioma keeps its previous value.
        If Me.RBCatala.Checked = True Then
            Idioma = "CATALA"
        ElseIf Me.RBEspanol.Checked = True Then
            Idioma = "ESPAÑOL"
        ElseIf Me.RBEnglish.Checked = True Then
            Idioma = "ENGLISH"
        End If

        Call ConfigIdioma(True)

        '**************************************************************************************************************************
        'Mode funcionament SENSE CONEXIÓ (OFFLINE)
        '**************************************************************************************************************************
        If Me.CBOffline.Checked = True Then
            'desactiva menú de comunicacions, barra eines de comunicacions
            fPrincipal.MnuComm.Enabled = False
            fPrincipal.ToolBarGen.Buttons.Item(2).Enabled = False

            vMFuncionament = "MF_OFFLINE"

            ' Each open MDI child must have a main menu with at least three items; item 2 is
            ' disabled to match the disabled communications menu.
            For Each f1 As Form In fPrincipal.MdiChildren
                f1.Menu.MenuItems.Item(2).Enabled = False
            Next

            '**************************************************************************************************************************
            'Mode funcionament AMB CONEXIÓ (ONLINE)
            '**************************************************************************************************************************
        Else
            v = True

            'si venim del mode offline tanquem tots els documents oberts abans d'activar el mode de funcionament online
            If vMFuncionament = "MF_OFFLINE" Then
                ' Online mode is only applied if closeMdiWindows(1) returns True. Otherwise the
                ' menus and mode stay as they were, though the language change and the save below
                ' still happen and the dialog closes.
                v = closeMdiWindows(1)
            End If

            If v = True Then
                'activa menú de comunicacions, barra eines de comunicacions
                fPrincipal.MnuComm.Enabled = True
                fPrincipal.ToolBarGen.Buttons.Item(2).Enabled = True

                If Me.RBMFProgramacio.Checked = True Then
                    vMFuncionament = "MF_PROGRAMACIO"
                    vModeFOnline = "MF_PROGRAMACIO"
                ElseIf Me.RBMFRS485.Checked = True Then
                    vMFuncionament = "MF_RS485"
                    vModeFOnline = "MF_RS485"
                    ' The device count, already validated above, is stored as typed and also
                    ' becomes the current device count.
                    vNDispRS485 = Me.txtBNDispositius.Text
                    vNDispositius = vNDispRS485

                End If

            End If

        End If

        ' Copies the communications menu state after either branch, including the unchanged state
        ' when the MDI windows were not closed.
        MirallMnuComm = fPrincipal.MnuComm.Enabled

        Call textPanel1StatusBar()

        'guardem la configuració
        Call GuardaConfig()
        ' configFileExists is set once GuardaConfig has run.
        configFileExists = True

        Me.Close()
    End Sub

    Private Sub CBOnline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOnline.CheckedChanged

        ' Checking online clears offline and restores the mode kept in vModeFOnline, with any
        ' other value falling back to programming. Unchecking online re-checks it unless offline
        ' is checked, so one of the two boxes always stays checked. Clearing CBOffline here fires
        ' its handler, which then finds CBOnline checked and does nothing.
        Select Case Me.CBOnline.Checked
            Case True
                Me.CBOffline.Checked = False
                Me.RBMFProgramacio.Enabled = True
                Me.RBMFRS485.Enabled = True

                Select Case vModeFOnline
                    Case "MF_RS485"
                        Me.RBMFRS485.Checked = True
                    Case "MF_PROGRAMACIO"
                        Me.RBMFProgramacio.Checked = True
                    Case Else
                        Me.RBMFProgramacio.Checked = True
                End Select

                'si el mode de funcionament es estacio remota activem quadre text i label
                If Me.RBMFRS485.Checked = True Then
                    Me.txtBNDispositius.Enabled = True
                    Me.LblNDispositius.Enabled = True
                End If
            Case Else
                If Me.CBOffline.Checked = False Then Me.CBOnline.Checked = True
        End Select


    End Sub

    Private Sub CBOffline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOffline.CheckedChanged

        ' Mirrors CBOnline_CheckedChanged: checking offline clears online and disables every mode
        ' control, and unchecking offline is undone unless online is checked.
        Select Case Me.CBOffline.Checked
            Case True
                Me.CBOnline.Checked = False
                Me.RBMFProgramacio.Enabled = False
                Me.RBMFRS485.Enabled = False
                Me.txtBNDispositius.Enabled = False
                Me.LblNDispositius.Enabled = False
            Case Else
                If Me.CBOnline.Checked = False Then Me.CBOffline.Checked = True
        End Select

    End Sub

    Private Sub RBMFRS485_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBMFRS485.CheckedChanged

        ' Only enables the device count controls; the programming and offline handlers disable
        ' them.
        If Me.RBMFRS485.Checked = True Then
            Me.txtBNDispositius.Enabled = True
            Me.LblNDispositius.Enabled = True
        End If

    End Sub

    Private Sub RBMFProgramacio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBMFProgramacio.CheckedChanged

        If Me.RBMFProgramacio.Checked = True Then
            ' vNDispositius becomes "1" as soon as this button is checked, before OK is pressed
            ' and whether or not it is.
            vNDispositius = "1"
            Me.txtBNDispositius.Enabled = False
            Me.LblNDispositius.Enabled = False
        End If
    End Sub

    Private Sub RBEspanol_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBEspanol.CheckedChanged
        Call IdiomaSeleccionat()
    End Sub

    Private Sub RBEnglish_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBEnglish.CheckedChanged
        Call IdiomaSeleccionat()
    End Sub

    Private Sub RBCatala_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBCatala.CheckedChanged
        Call IdiomaSeleccionat()
    End Sub


#End Region


End Class
