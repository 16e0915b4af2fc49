''' <summary>
''' A startup dialog that asks whether to load a configuration from file or build a new one from a
''' template, and reports the answer to the caller through the shared bit fields vNewOpen and
''' vNewOpen2. The template path runs as a wizard in one window: choose an interface
''' (NouPerPlantilla), then a range (escullGama), then a program (escullPrg). Each step hides the
''' previous step's controls, moves the buttons and resizes the form. Every position and size is a
''' design value scaled by cteWidth or cteHeight. Each closing button ORs its own bit into vNewOpen,
''' and Cancel clears both fields to 0.
''' </summary>
Public Class FormNewOpen
    Inherits System.Windows.Forms.Form

#Region " Codi generat pel Dissenyador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'Cridada necessària al Dissenyador de Windows Forms.
        InitializeComponent()

        'Afegiu qualsevol codi d'inicialització després de la crida a InitializeComponent

    End Sub

#End Region

    ''' <summary>
    ''' Shared left column for the interface buttons and program panels. It is multiplied by
    ''' cteWidth, so with a scale of 1.5 the controls sit at x = 84.
    ''' </summary>
    Private Const POS_X_1COL As Integer = 56

    ' posicio columna frontissa del dialeg: NouOPer
    Private Const POS_X_C_NFTB As Integer = 56
    ''' <summary>
    ''' Cancel row and window size for the first step. escullGama reuses the same size for the range
    ''' step.
    ''' </summary>
    Private Const POS_Y_C_NFTB As Integer = 160
    Private Const SIZE_X_NFTB As Integer = 192
    Private Const SIZE_Y_NFTB As Integer = 280

    ' posicio columna frontissa del formulari amb programes
    Private Const POS_X_NPP As Integer = 56
    Private Const POS_X_C_NPP As Integer = 56
    ''' <summary>
    ''' Cancel row and window size for the interface step, which is taller so that all four
    ''' interface buttons fit.
    ''' </summary>
    Private Const POS_Y_C_NPP As Integer = 272
    Private Const SIZE_X_NPP As Integer = 192
    Private Const SIZE_Y_NPP As Integer = 400

    ' posicio columna frontissa del dialeg: EscullGama
    Private Const POS_X_OK_EG As Integer = 16
    Private Const POS_X_C_EG As Integer = 104
    ''' <summary>
    ''' POS_Y_EG is the shared row for OK and Cancel in the range step, and POS_X_OK_EG puts OK at
    ''' the left of that row.
    ''' </summary>
    Private Const POS_Y_EG As Integer = 160
    Private Const SIZE_X_EG As Integer = 192
    Private Const SIZE_Y_EG As Integer = 280

    ' posicio columna frontissa del formulari amb programes
    Private Const POS_X_C_EP As Integer = 144
    ''' <summary>
    ''' Cancel position and window size for the program step, which is wider to hold both program
    ''' panels.
    ''' </summary>
    Private Const POS_Y_EP As Integer = 232
    Private Const SIZE_X_EP As Integer = 370
    Private Const SIZE_Y_EP As Integer = 336

    ''' <summary>
    ''' Replaces the range code held in gamaTSeleccio with the chosen combo item, so the variable
    ''' holds a range value from here on. It then moves straight on to the program step.
    ''' </summary>
    Public Sub gamaSeleccionada()
        gamaTSeleccio = CBGama.SelectedItem
        Call escullPrg()
    End Sub

    ''' <summary>
    ''' Range step. It fills CBGama with the ranges allowed for the code in gamaTSeleccio and shows
    ''' the combo with OK.
    ''' </summary>
    Public Sub escullGama()
        Dim Midescullgama As Point

        BtnNStd.Visible = False
        BtnN232.Visible = False
        BtnN485.Visible = False
        BtnN420.Visible = False
        BtnOK.Visible = True

        Me.Size = New Size(SIZE_X_NFTB * cteWidth, SIZE_Y_NFTB * cteHeight)

        Midescullgama.X = 96 * cteWidth
        Midescullgama.Y = POS_Y_EG * cteHeight
        BtnCancelar.Location = Midescullgama

        Midescullgama.X = POS_X_OK_EG * cteWidth
        Midescullgama.Y = POS_Y_EG * cteHeight
        BtnOK.Location = Midescullgama

        ' afegeix al combobox les posibles gamas seleccionables
        CBGama.Items.Clear()
        Select Case gamaTSeleccio
            ' Codes with a single range select it at once and return early, so the range step is
            ' never shown and the wizard goes straight to the program step.
            Case "SNI"      ' newton
                CBGama.Items.Add("80N")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
            Case "SVA"      ' A.C volts
                CBGama.Items.Add("24")
                CBGama.Items.Add("48")
                CBGama.Items.Add("110")
                CBGama.Items.Add("230")
                CBGama.Items.Add("400")
                CBGama.Items.Add("440")
                CBGama.Items.Add("500")
                ' The preselected default is taken by index, and here Items(3) is "230".
                CBGama.Text = CBGama.Items(3)
            Case "SVC"      ' D.C volts
                CBGama.Items.Add("12V")
                CBGama.Items.Add("24V")
                CBGama.Items.Add("48V")
                CBGama.Items.Add("72V")
                CBGama.Items.Add("125")
                CBGama.Text = CBGama.Items(2)
            Case "SVH", "SVI"       ' Pt100 (80..500  graus C)
                CBGama.Items.Add("500")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
            Case "SVO", "SVP"       ' Termoparell K ('110 .. '690  graus C)
                CBGama.Items.Add("110")
                CBGama.Items.Add("230")
                CBGama.Items.Add("400")
                CBGama.Items.Add("440")
                CBGama.Items.Add("500")
                CBGama.Items.Add("690")
                CBGama.Text = CBGama.Items(2)
            Case "SAA", "SAB"
                CBGama.Items.Add("2mA")
                CBGama.Items.Add("A02")
                CBGama.Items.Add("A20")
                CBGama.Items.Add("A25")
                CBGama.Items.Add("1A")
                CBGama.Items.Add("5A")
                CBGama.Items.Add("10A")
                CBGama.Items.Add("V10")
                CBGama.Text = CBGama.Items(3)
            Case "SAC", "SAD"
                CBGama.Items.Add("V10")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
            Case "SAJ"
                CBGama.Items.Add("A02")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
            Case "SHA"
                CBGama.Items.Add("10K")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
            Case "SHG"
                CBGama.Items.Add("")
                CBGama.Text = CBGama.Items(0)
                Call gamaSeleccionada()
                Return
        End Select
        ' Reached only by codes with several ranges, or by an unmatched code, which leaves an
        ' empty combo on screen.
        LblGama.Visible = True
        CBGama.Visible = True
    End Sub

    ''' <summary>
    ''' Program step. It hides the range controls and shows both program panels in the first column,
    ''' and it hides OK because the program buttons close the form themselves.
    ''' </summary>
    Public Sub escullPrg()
        LblGama.Visible = False
        CBGama.Visible = False

        Me.Size = New Size(SIZE_X_EP * cteWidth, SIZE_Y_EP * cteHeight)

        PnlProg0.Location = New Point(POS_X_1COL * cteWidth, PnlProg0.Location.Y)
        PnlProg0.Visible = True

        PnlProg12.Location = New Point(POS_X_1COL * cteWidth, PnlProg12.Location.Y)
        PnlProg12.Visible = True
        BtnOK.Visible = False

        Dim PosButton As Point

        PosButton.X = POS_X_C_EP * cteWidth
        PosButton.Y = POS_Y_EP * cteHeight
        BtnCancelar.Location = PosButton
        BtnCancelar.Visible = True
    End Sub

    ''' <summary>
    ''' Template path. It sets vNewOpen to 2, which drops any bits already set, hides the new/load
    ''' choice and lines up the four interface buttons in the first column.
    ''' </summary>
    Public Sub NouPerPlantilla()
        vNewOpen = 2
        BtnNou.Visible = False
        BtnCarregar.Visible = False

        BtnNStd.Location = New Point(POS_X_1COL * cteWidth, BtnNStd.Location.Y)
        BtnNStd.Visible = True
        BtnN232.Location = New Point(POS_X_1COL * cteWidth, BtnN232.Location.Y)
        BtnN232.Visible = True
        BtnN485.Location = New Point(POS_X_1COL * cteWidth, BtnN485.Location.Y)
        BtnN485.Visible = True
        BtnN420.Location = New Point(POS_X_1COL * cteWidth, BtnN420.Location.Y)
        BtnN420.Visible = True
        BtnCancelar.Location = New Point(POS_X_C_NPP * cteWidth, POS_Y_C_NPP * cteHeight)
        Me.Size = New Size(SIZE_X_NPP * cteWidth, SIZE_Y_NPP * cteHeight)
    End Sub

    ''' <summary>
    ''' Load path. A value of 1 tells the caller to open an existing file.
    ''' </summary>
    Public Sub NouPerFitxer()
        vNewOpen = 1
    End Sub

    Private Sub BtnNou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnNou.Click
        NouPerPlantilla()
    End Sub


    ''' <summary>
    ''' Closes at once, so vNewOpen stays 1 with no interface or program bits.
    ''' </summary>
    Private Sub BtnCarregar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnCarregar.Click
        NouPerFitxer()
        Me.Close()
    End Sub

    Private Sub FormNewOpen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call adaptaSizeScreenForm(Me, False)
        Call canviIdiomaFormulari("FormNewOpen", Idioma, 0)

        ' Starts each showing with no choice made, so the bits left from an earlier showing do not
        ' leak into this one.
        vNewOpen = 0
        ' Tests only the high nibble of vNewOpen2. For example 17 And 240 = 16 skips straight to
        ' the template path, while 48 And 240 = 48 shows the normal choice.
        If ((vNewOpen2 And 240) = 16) Then
            Call NouPerPlantilla()
        Else
            BtnCancelar.Location = New Point(POS_X_1COL * cteWidth, POS_Y_C_NFTB * cteHeight)
            Me.Size = New Size(SIZE_X_NFTB * cteWidth, SIZE_Y_NFTB * cteHeight)
        End If
    End Sub

    Private Sub BtnN485_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnN485.Click
        ' Interface bits are ORed onto the path value. For example, template then 485 gives 2 Or
        ' 128 = 130.
        vNewOpen = vNewOpen Or 128
        Call escullGama()
    End Sub

    Private Sub BtnN420_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnN420.Click
        vNewOpen = vNewOpen Or 64
        Call escullGama()
    End Sub

    Private Sub BtnRS232_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnN232.Click
        vNewOpen = vNewOpen Or 32
        ' Standard and RS232 share bit 32, so bit 1 of vNewOpen2 is what tells RS232 apart.
        vNewOpen2 = vNewOpen2 Or 1
        Call escullGama()
    End Sub

    Private Sub BtnNStd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnNStd.Click
        vNewOpen = vNewOpen Or 32
        Call escullGama()
    End Sub

    Private Sub BtnPrg0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnPrg0.Click
        ' Program bits 16, 8 and 4 complete the choice. Closing the form here hands the
        ' accumulated vNewOpen to the caller.
        vNewOpen = vNewOpen Or 16
        Me.Close()
    End Sub

    Private Sub BtnPrg1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnPrg1.Click
        vNewOpen = vNewOpen Or 8
        Me.Close()
    End Sub

    Private Sub BtnPrg2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnPrg2.Click
        vNewOpen = vNewOpen Or 4
        Me.Close()
    End Sub

    Private Sub BtnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnCancelar.Click
        ' Clearing both fields to 0 is how the caller sees a cancel.
        vNewOpen = 0
        vNewOpen2 = 0
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnOK.Click
        ' Confirms the range chosen in the combo and moves on to the program step.
        Call gamaSeleccionada()
    End Sub

    Private Sub BtnPdf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnPdf.Click
        Dim idioma_web As String
        ' Catalan uses the Spanish help file. Any other language matches no case and leaves the
        ' suffix out of the file name.
        Select Case Idioma
            Case "CATALA"
                idioma_web = "_esp"
            Case "ESPAÑOL"
                idioma_web = "_esp"
            Case "ENGLISH"
                idioma_web = "_ing"
        End Select
        Try
            ' The path is wrapped in literal quotes so that a folder with spaces reaches the
            ' reader as one argument. The file name also includes the form caption.
            Process.Start("AcroRd32.exe", """" & ruta & "ajuda\usuari_" & Me.Text & idioma_web & ".pdf""")
        Catch ex As Exception
            Try
                ' If the first reader cannot be started, a second executable is tried with the
                ' same file.
                Process.Start("acrobat.exe", """" & ruta & "ajuda\usuari_" & Me.Text & idioma_web & ".pdf""")
            Catch ex2 As Exception
                ' Shown only when neither reader can be started.
                MsgBox(msg(128))
            End Try
        End Try
    End Sub

End Class
