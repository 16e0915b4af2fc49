' Rescales Windows Forms windows and controls laid out for a 1024x768 reference screen to the
' primary screen's size, and builds a text listing of each scaled control. iniciaCtrlSize must run
' first, because it sets the cteWidth and cteHeight factors that every other routine multiplies
' by; until then they are zero. adaptaSizeScreenForm scales the form and passes each child to
' adaptaSizeScreenCtrl, which picks a routine by the control's exact type name. Container types
' recurse through adaptaSizeScreenCtrlPare. The shared nIterRcs depth and tmpCtrlStr text carry
' state across the whole walk.
Imports fenviRio.uCDisplay

Module modCtrlSize
    'mides pantalla de referència
    Public Const REF_BH As Integer = 768
    Public Const REF_BW As Integer = 1024
    Public BWidth As Integer
    Public BHeight As Integer


    ''' <summary>
    ''' Ratio of the actual screen to the reference size on each axis, e.g. a 1920x1080 screen gives
    ''' 1.875 and 1.40625.
    ''' </summary>
    Public cteWidth As Double
    Public cteHeight As Double

    Public Const TEST_SIZECTRL As Boolean = False
    Public Const TEST_MSGBOX_SIZECTRL As Boolean = False
    Public tmpCtrlStr As String
    Public nIterRcs As Integer
    ''' <summary>
    ''' Scratch point reused by adaptaSizeCtrlGral to hold the scaled location.
    ''' </summary>
    Public pos As Point

    Public ctrlProves As Control


    'calcula la proporció entre la pantalla i les mides de referència
    Sub iniciaCtrlSize()
        'mides pantalla
        BHeight = Screen.PrimaryScreen.Bounds.Height
        BWidth = Screen.PrimaryScreen.Bounds.Width
        cteWidth = BWidth / REF_BW
        cteHeight = BHeight / REF_BH
    End Sub

    Sub adaptaSizeCtrlGral(ByVal ctrl As Control)
        ' Size and location are scaled by the same factors, so on 1920x1080 a 100x30 control at
        ' (10,20) becomes 188x42 at (19,28) after Double-to-Integer rounding.
        ctrl.Size = New Size(ctrl.Width * cteWidth, ctrl.Height * cteHeight)
        pos.X = ctrl.Location.X * cteWidth
        pos.Y = ctrl.Location.Y * cteHeight
        ctrl.Location = New Point(pos.X, pos.Y)
        ' Logged after scaling, so the listing shows the new values.
        visualitzaSizeCtrl(ctrl)
    End Sub

    Sub adaptaSizeCtrlToolBar(ByVal ctrl As ToolBar)
        ' The toolbar keeps its button size separately from its own bounds, so that size is scaled
        ' here as well.
        ctrl.ButtonSize = New Size(ctrl.ButtonSize.Width * cteWidth, ctrl.ButtonSize.Height * cteHeight)
    End Sub

    Sub adaptaSizeCtrlPictureBox(ByVal ctrl As PictureBox)
    End Sub

    Sub adaptaSizeScreenForm(ByVal form As Form, Optional mdiPatern As Boolean = False)
        Dim s As Integer
        form.Size = New Size(form.Width * cteWidth, form.Height * cteHeight)
        tmpCtrlStr = "Formulari " & form.Name.ToString & ":" & vbNewLine
        ' Indentation starts at one level for the form's direct children.
        nIterRcs = 1

        For s = 0 To form.Controls.Count - 1
            adaptaSizeScreenCtrl(form.Controls(s))
        Next

    End Sub

    Sub visualitzaSizeCtrl(ByVal ctrl As Control)
        Dim cad, cadi As String
        Dim i As Integer
        ' Each nesting level adds two spaces of indent.
        For i = 0 To nIterRcs - 1
            tmpCtrlStr &= "  "
        Next

        ' Strips the namespace prefix, so System.Windows.Forms.Button is listed as Button.
        cad &= Mid(ctrl.GetType.ToString, InStrRev(ctrl.GetType.ToString, "System.Windows.Forms.", -1) + Len("System.Windows.Forms."))
        tmpCtrlStr = tmpCtrlStr & ctrl.Name.ToString & " - " & cad
        tmpCtrlStr = tmpCtrlStr & "(FontS:" & ctrl.Font.Size
        tmpCtrlStr = tmpCtrlStr & "/Loc: " & ctrl.Location.X & "-" & ctrl.Location.Y
        tmpCtrlStr = tmpCtrlStr & "/Size: " & ctrl.Size.Width & "-" & ctrl.Size.Height
        tmpCtrlStr &= ")" & vbNewLine
    End Sub

    Sub adaptaSizeScreenCtrlPare(ByVal ctrl As Control, ByVal ctrlPropi As Boolean, ByVal ctrlIntern As Boolean)
        Dim s As Integer

        If ctrlPropi = True Then adaptaSizeCtrlGral(ctrl)

        If ctrlIntern = True Then
            ' Children are one level deeper, and the decrement after the loop restores the depth
            ' for the siblings that follow.
            nIterRcs += 1
            For s = 0 To ctrl.Controls.Count - 1
                adaptaSizeScreenCtrl(ctrl.Controls(s))
            Next
            nIterRcs -= 1
        End If
    End Sub

    Sub adaptaSizeScreenCtrl(ByVal ctrl As Control)
        Dim cad As String = ctrl.GetType.ToString
        ' Only these exact type names are handled; any other type, including a subclass, is left
        ' unscaled and its children are not visited.
        Select Case (cad)
            Case "System.Windows.Forms.Button"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.ToolBar"
                adaptaSizeCtrlToolBar(ctrl)
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.Panel"
                adaptaSizeScreenCtrlPare(ctrl, True, True)
            Case "System.Windows.Forms.TabControl"
                adaptaSizeScreenCtrlPare(ctrl, True, True)
            Case "System.Windows.Forms.TabPage"
                adaptaSizeScreenCtrlPare(ctrl, True, True)
            Case "System.Windows.Forms.PictureBox"
                adaptaSizeCtrlPictureBox(ctrl)
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.TextBox"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.TreeView"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.StatusBar"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.ProgressBar"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.Label"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.ComboBox"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.CheckBox"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.RadioButton"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.ListBox"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.NumericUpDown"
                adaptaSizeCtrlGral(ctrl)
            Case "System.Windows.Forms.DomainUpDown"
                adaptaSizeCtrlGral(ctrl)
            Case "fenviRio.uCDisplay"
                adaptaSizeScreenCtrlPare(ctrl, True, True)
            Case "fenviRio.uCLog"
                adaptaSizeScreenCtrlPare(ctrl, True, True)
        End Select
    End Sub

End Module
