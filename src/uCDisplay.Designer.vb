<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCDisplay
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PnlVal01 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal01 = New System.Windows.Forms.CheckBox
        Me.LblMag01 = New System.Windows.Forms.Label
        Me.TBVal01 = New System.Windows.Forms.TextBox
        Me.LblUnit01 = New System.Windows.Forms.Label
        Me.TBRL3V12 = New System.Windows.Forms.TextBox
        Me.TBRL3V23 = New System.Windows.Forms.TextBox
        Me.TBRL3V13 = New System.Windows.Forms.TextBox
        Me.PnlVal02 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal02 = New System.Windows.Forms.CheckBox
        Me.LblMag02 = New System.Windows.Forms.Label
        Me.TBVal02 = New System.Windows.Forms.TextBox
        Me.LblUnit02 = New System.Windows.Forms.Label
        Me.TBRL2V12 = New System.Windows.Forms.TextBox
        Me.TBRL2V23 = New System.Windows.Forms.TextBox
        Me.TBRL2V13 = New System.Windows.Forms.TextBox
        Me.PnlVal03 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal03 = New System.Windows.Forms.CheckBox
        Me.LblMag03 = New System.Windows.Forms.Label
        Me.TBVal03 = New System.Windows.Forms.TextBox
        Me.LblUnit03 = New System.Windows.Forms.Label
        Me.TBRL1V12 = New System.Windows.Forms.TextBox
        Me.TBRL1V23 = New System.Windows.Forms.TextBox
        Me.TBRL1V13 = New System.Windows.Forms.TextBox
        Me.PnlVal04 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal04 = New System.Windows.Forms.CheckBox
        Me.LblMag04 = New System.Windows.Forms.Label
        Me.TBVal04 = New System.Windows.Forms.TextBox
        Me.LblUnit04 = New System.Windows.Forms.Label
        Me.TBRL3V1N = New System.Windows.Forms.TextBox
        Me.TBRL3V2N = New System.Windows.Forms.TextBox
        Me.TBRL3V3N = New System.Windows.Forms.TextBox
        Me.PnlVal05 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal05 = New System.Windows.Forms.CheckBox
        Me.LblMag05 = New System.Windows.Forms.Label
        Me.TBVal05 = New System.Windows.Forms.TextBox
        Me.LblUnit05 = New System.Windows.Forms.Label
        Me.TBRL2V1N = New System.Windows.Forms.TextBox
        Me.TBRL2V2N = New System.Windows.Forms.TextBox
        Me.TBRL2V3N = New System.Windows.Forms.TextBox
        Me.PnlVal06 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal06 = New System.Windows.Forms.CheckBox
        Me.LblMag06 = New System.Windows.Forms.Label
        Me.TBVal06 = New System.Windows.Forms.TextBox
        Me.LblUnit06 = New System.Windows.Forms.Label
        Me.TBRL1V1N = New System.Windows.Forms.TextBox
        Me.TBRL1V2N = New System.Windows.Forms.TextBox
        Me.TBRL1V3N = New System.Windows.Forms.TextBox
        Me.PnlVal07 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal07 = New System.Windows.Forms.CheckBox
        Me.LblMag07 = New System.Windows.Forms.Label
        Me.TBVal07 = New System.Windows.Forms.TextBox
        Me.LblUnit07 = New System.Windows.Forms.Label
        Me.PnlVal08 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal08 = New System.Windows.Forms.CheckBox
        Me.LblMag08 = New System.Windows.Forms.Label
        Me.TBVal08 = New System.Windows.Forms.TextBox
        Me.LblUnit08 = New System.Windows.Forms.Label
        Me.PnlVal09 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal09 = New System.Windows.Forms.CheckBox
        Me.LblMag09 = New System.Windows.Forms.Label
        Me.TBVal09 = New System.Windows.Forms.TextBox
        Me.LblUnit09 = New System.Windows.Forms.Label
        Me.PnlVal10 = New System.Windows.Forms.Panel
        Me.CBAdd2LogVal10 = New System.Windows.Forms.CheckBox
        Me.LblMag10 = New System.Windows.Forms.Label
        Me.TBVal10 = New System.Windows.Forms.TextBox
        Me.LblUnit10 = New System.Windows.Forms.Label
        Me.BtnPooling = New System.Windows.Forms.Button
        Me.iListuCDisplay = New System.Windows.Forms.ImageList(Me.components)
        Me.LblRL1 = New System.Windows.Forms.Label
        Me.LblRL2 = New System.Windows.Forms.Label
        Me.LblRL3 = New System.Windows.Forms.Label
        Me.ToolTipuCDisplay = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlVal01.SuspendLayout()
        Me.PnlVal02.SuspendLayout()
        Me.PnlVal03.SuspendLayout()
        Me.PnlVal04.SuspendLayout()
        Me.PnlVal05.SuspendLayout()
        Me.PnlVal06.SuspendLayout()
        Me.PnlVal07.SuspendLayout()
        Me.PnlVal08.SuspendLayout()
        Me.PnlVal09.SuspendLayout()
        Me.PnlVal10.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlVal01
        '
        Me.PnlVal01.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal01, Me.TBRL3V12, Me.TBRL3V23, Me.TBRL3V13, Me.LblUnit01, Me.LblMag01, Me.CBAdd2LogVal01})
        Me.PnlVal01.Location = New System.Drawing.Point(0, 0)
        Me.PnlVal01.Name = "PnlVal01"
        Me.PnlVal01.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal01.TabIndex = 0
        '
        'LblMag01
        '
        Me.LblMag01.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag01.ForeColor = System.Drawing.Color.White
        Me.LblMag01.Location = New System.Drawing.Point(18, 6)
        Me.LblMag01.Name = "LblMag01"
        Me.LblMag01.Size = New System.Drawing.Size(190, 28)
        Me.LblMag01.TabIndex = 0
        Me.LblMag01.Text = "Magnitud"
        Me.LblMag01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL3V12
        '
        Me.TBRL3V12.BackColor = System.Drawing.Color.White
        Me.TBRL3V12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V12.Location = New System.Drawing.Point(130, 0)
        Me.TBRL3V12.Name = "TBRL3V12"
        Me.TBRL3V12.ReadOnly = True
        Me.TBRL3V12.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V12.TabIndex = 2
        Me.TBRL3V12.TabStop = False
        Me.TBRL3V12.Text = ""
        Me.TBRL3V12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V12.Visible = False
        '
        'TBRL3V23
        '
        Me.TBRL3V23.BackColor = System.Drawing.Color.White
        Me.TBRL3V23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V23.Location = New System.Drawing.Point(186, 0)
        Me.TBRL3V23.Name = "TBRL3V23"
        Me.TBRL3V23.ReadOnly = True
        Me.TBRL3V23.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V23.TabIndex = 3
        Me.TBRL3V23.TabStop = False
        Me.TBRL3V23.Text = ""
        Me.TBRL3V23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V23.Visible = False
        '
        'TBRL3V13
        '
        Me.TBRL3V13.BackColor = System.Drawing.Color.White
        Me.TBRL3V13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V13.Location = New System.Drawing.Point(242, 0)
        Me.TBRL3V13.Name = "TBRL3V13"
        Me.TBRL3V13.ReadOnly = True
        Me.TBRL3V13.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V13.TabIndex = 4
        Me.TBRL3V13.TabStop = False
        Me.TBRL3V13.Text = ""
        Me.TBRL3V13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V13.Visible = False
        '
        'TBVal01
        '
        Me.TBVal01.BackColor = System.Drawing.Color.White
        Me.TBVal01.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal01.Location = New System.Drawing.Point(210, 6)
        Me.TBVal01.Name = "TBVal01"
        Me.TBVal01.ReadOnly = True
        Me.TBVal01.Size = New System.Drawing.Size(80, 21)
        Me.TBVal01.TabIndex = 1
        Me.TBVal01.TabStop = False
        Me.TBVal01.Text = ""
        Me.TBVal01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit01
        '
        Me.LblUnit01.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit01.ForeColor = System.Drawing.Color.White
        Me.LblUnit01.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit01.Name = "LblUnit01"
        Me.LblUnit01.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit01.TabIndex = 5
        Me.LblUnit01.Text = ""
        Me.LblUnit01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal01
        '
        Me.CBAdd2LogVal01.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal01.Name = "CBAdd2LogVal01"
        Me.CBAdd2LogVal01.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal01.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal01, "selecciona para incluir la lectura al listado")
        '
        'PnlVal02
        '
        Me.PnlVal02.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal02, Me.TBRL2V12, Me.TBRL2V23, Me.TBRL2V13, Me.LblUnit02, Me.LblMag02, Me.CBAdd2LogVal02})
        Me.PnlVal02.Location = New System.Drawing.Point(0, 42)
        Me.PnlVal02.Name = "PnlVal02"
        Me.PnlVal02.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal02.TabIndex = 1
        '
        'LblMag02
        '
        Me.LblMag02.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag02.ForeColor = System.Drawing.Color.White
        Me.LblMag02.Location = New System.Drawing.Point(18, 6)
        Me.LblMag02.Name = "LblMag02"
        Me.LblMag02.Size = New System.Drawing.Size(190, 28)
        Me.LblMag02.TabIndex = 0
        Me.LblMag02.Text = "Magnitud"
        Me.LblMag02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL2V12
        '
        Me.TBRL2V12.BackColor = System.Drawing.Color.White
        Me.TBRL2V12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V12.Location = New System.Drawing.Point(130, 0)
        Me.TBRL2V12.Name = "TBRL2V12"
        Me.TBRL2V12.ReadOnly = True
        Me.TBRL2V12.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V12.TabIndex = 2
        Me.TBRL2V12.TabStop = False
        Me.TBRL2V12.Text = ""
        Me.TBRL2V12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V12.Visible = False
        '
        'TBRL2V23
        '
        Me.TBRL2V23.BackColor = System.Drawing.Color.White
        Me.TBRL2V23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V23.Location = New System.Drawing.Point(186, 0)
        Me.TBRL2V23.Name = "TBRL2V23"
        Me.TBRL2V23.ReadOnly = True
        Me.TBRL2V23.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V23.TabIndex = 3
        Me.TBRL2V23.TabStop = False
        Me.TBRL2V23.Text = ""
        Me.TBRL2V23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V23.Visible = False
        '
        'TBRL2V13
        '
        Me.TBRL2V13.BackColor = System.Drawing.Color.White
        Me.TBRL2V13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V13.Location = New System.Drawing.Point(242, 0)
        Me.TBRL2V13.Name = "TBRL2V13"
        Me.TBRL2V13.ReadOnly = True
        Me.TBRL2V13.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V13.TabIndex = 4
        Me.TBRL2V13.TabStop = False
        Me.TBRL2V13.Text = ""
        Me.TBRL2V13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V13.Visible = False
        '
        'TBVal02
        '
        Me.TBVal02.BackColor = System.Drawing.Color.White
        Me.TBVal02.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal02.Location = New System.Drawing.Point(210, 6)
        Me.TBVal02.Name = "TBVal02"
        Me.TBVal02.ReadOnly = True
        Me.TBVal02.Size = New System.Drawing.Size(80, 21)
        Me.TBVal02.TabIndex = 1
        Me.TBVal02.TabStop = False
        Me.TBVal02.Text = ""
        Me.TBVal02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit02
        '
        Me.LblUnit02.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit02.ForeColor = System.Drawing.Color.White
        Me.LblUnit02.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit02.Name = "LblUnit02"
        Me.LblUnit02.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit02.TabIndex = 5
        Me.LblUnit02.Text = ""
        Me.LblUnit02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal02
        '
        Me.CBAdd2LogVal02.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal02.Name = "CBAdd2LogVal02"
        Me.CBAdd2LogVal02.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal02.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal02, "selecciona para incluir la lectura al listado")
        '
        'PnlVal03
        '
        Me.PnlVal03.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal03, Me.TBRL1V12, Me.TBRL1V23, Me.TBRL1V13, Me.LblUnit03, Me.LblMag03, Me.CBAdd2LogVal03})
        Me.PnlVal03.Location = New System.Drawing.Point(0, 84)
        Me.PnlVal03.Name = "PnlVal03"
        Me.PnlVal03.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal03.TabIndex = 2
        '
        'LblMag03
        '
        Me.LblMag03.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag03.ForeColor = System.Drawing.Color.White
        Me.LblMag03.Location = New System.Drawing.Point(18, 6)
        Me.LblMag03.Name = "LblMag03"
        Me.LblMag03.Size = New System.Drawing.Size(190, 28)
        Me.LblMag03.TabIndex = 0
        Me.LblMag03.Text = "Magnitud"
        Me.LblMag03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL1V12
        '
        Me.TBRL1V12.BackColor = System.Drawing.Color.White
        Me.TBRL1V12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V12.Location = New System.Drawing.Point(130, 0)
        Me.TBRL1V12.Name = "TBRL1V12"
        Me.TBRL1V12.ReadOnly = True
        Me.TBRL1V12.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V12.TabIndex = 2
        Me.TBRL1V12.TabStop = False
        Me.TBRL1V12.Text = ""
        Me.TBRL1V12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V12.Visible = False
        '
        'TBRL1V23
        '
        Me.TBRL1V23.BackColor = System.Drawing.Color.White
        Me.TBRL1V23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V23.Location = New System.Drawing.Point(186, 0)
        Me.TBRL1V23.Name = "TBRL1V23"
        Me.TBRL1V23.ReadOnly = True
        Me.TBRL1V23.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V23.TabIndex = 3
        Me.TBRL1V23.TabStop = False
        Me.TBRL1V23.Text = ""
        Me.TBRL1V23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V23.Visible = False
        '
        'TBRL1V13
        '
        Me.TBRL1V13.BackColor = System.Drawing.Color.White
        Me.TBRL1V13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V13.Location = New System.Drawing.Point(242, 0)
        Me.TBRL1V13.Name = "TBRL1V13"
        Me.TBRL1V13.ReadOnly = True
        Me.TBRL1V13.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V13.TabIndex = 4
        Me.TBRL1V13.TabStop = False
        Me.TBRL1V13.Text = ""
        Me.TBRL1V13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V13.Visible = False
        '
        'TBVal03
        '
        Me.TBVal03.BackColor = System.Drawing.Color.White
        Me.TBVal03.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal03.Location = New System.Drawing.Point(210, 6)
        Me.TBVal03.Name = "TBVal03"
        Me.TBVal03.ReadOnly = True
        Me.TBVal03.Size = New System.Drawing.Size(80, 21)
        Me.TBVal03.TabIndex = 1
        Me.TBVal03.TabStop = False
        Me.TBVal03.Text = ""
        Me.TBVal03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit03
        '
        Me.LblUnit03.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit03.ForeColor = System.Drawing.Color.White
        Me.LblUnit03.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit03.Name = "LblUnit03"
        Me.LblUnit03.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit03.TabIndex = 5
        Me.LblUnit03.Text = ""
        Me.LblUnit03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal03
        '
        Me.CBAdd2LogVal03.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal03.Name = "CBAdd2LogVal03"
        Me.CBAdd2LogVal03.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal03.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal03, "selecciona para incluir la lectura al listado")
        '
        'PnlVal04
        '
        Me.PnlVal04.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal04, Me.TBRL3V1N, Me.TBRL3V2N, Me.TBRL3V3N, Me.LblUnit04, Me.LblMag04, Me.CBAdd2LogVal04})
        Me.PnlVal04.Location = New System.Drawing.Point(0, 126)
        Me.PnlVal04.Name = "PnlVal04"
        Me.PnlVal04.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal04.TabIndex = 3
        '
        'LblMag04
        '
        Me.LblMag04.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag04.ForeColor = System.Drawing.Color.White
        Me.LblMag04.Location = New System.Drawing.Point(18, 6)
        Me.LblMag04.Name = "LblMag04"
        Me.LblMag04.Size = New System.Drawing.Size(190, 28)
        Me.LblMag04.TabIndex = 0
        Me.LblMag04.Text = "Magnitud"
        Me.LblMag04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL3V1N
        '
        Me.TBRL3V1N.BackColor = System.Drawing.Color.White
        Me.TBRL3V1N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V1N.Location = New System.Drawing.Point(130, 0)
        Me.TBRL3V1N.Name = "TBRL3V1N"
        Me.TBRL3V1N.ReadOnly = True
        Me.TBRL3V1N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V1N.TabIndex = 2
        Me.TBRL3V1N.TabStop = False
        Me.TBRL3V1N.Text = ""
        Me.TBRL3V1N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V1N.Visible = False
        '
        'TBRL3V2N
        '
        Me.TBRL3V2N.BackColor = System.Drawing.Color.White
        Me.TBRL3V2N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V2N.Location = New System.Drawing.Point(186, 0)
        Me.TBRL3V2N.Name = "TBRL3V2N"
        Me.TBRL3V2N.ReadOnly = True
        Me.TBRL3V2N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V2N.TabIndex = 3
        Me.TBRL3V2N.TabStop = False
        Me.TBRL3V2N.Text = ""
        Me.TBRL3V2N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V2N.Visible = False
        '
        'TBRL3V3N
        '
        Me.TBRL3V3N.BackColor = System.Drawing.Color.White
        Me.TBRL3V3N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL3V3N.Location = New System.Drawing.Point(242, 0)
        Me.TBRL3V3N.Name = "TBRL3V3N"
        Me.TBRL3V3N.ReadOnly = True
        Me.TBRL3V3N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL3V3N.TabIndex = 4
        Me.TBRL3V3N.TabStop = False
        Me.TBRL3V3N.Text = ""
        Me.TBRL3V3N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL3V3N.Visible = False
        '
        'TBVal04
        '
        Me.TBVal04.BackColor = System.Drawing.Color.White
        Me.TBVal04.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal04.Location = New System.Drawing.Point(210, 6)
        Me.TBVal04.Name = "TBVal04"
        Me.TBVal04.ReadOnly = True
        Me.TBVal04.Size = New System.Drawing.Size(80, 21)
        Me.TBVal04.TabIndex = 1
        Me.TBVal04.TabStop = False
        Me.TBVal04.Text = ""
        Me.TBVal04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit04
        '
        Me.LblUnit04.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit04.ForeColor = System.Drawing.Color.White
        Me.LblUnit04.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit04.Name = "LblUnit04"
        Me.LblUnit04.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit04.TabIndex = 5
        Me.LblUnit04.Text = ""
        Me.LblUnit04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal04
        '
        Me.CBAdd2LogVal04.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal04.Name = "CBAdd2LogVal04"
        Me.CBAdd2LogVal04.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal04.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal04, "selecciona para incluir la lectura al listado")
        '
        'PnlVal05
        '
        Me.PnlVal05.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal05, Me.TBRL2V1N, Me.TBRL2V2N, Me.TBRL2V3N, Me.LblUnit05, Me.LblMag05, Me.CBAdd2LogVal05})
        Me.PnlVal05.Location = New System.Drawing.Point(0, 168)
        Me.PnlVal05.Name = "PnlVal05"
        Me.PnlVal05.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal05.TabIndex = 4
        '
        'LblMag05
        '
        Me.LblMag05.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag05.ForeColor = System.Drawing.Color.White
        Me.LblMag05.Location = New System.Drawing.Point(18, 6)
        Me.LblMag05.Name = "LblMag05"
        Me.LblMag05.Size = New System.Drawing.Size(190, 28)
        Me.LblMag05.TabIndex = 0
        Me.LblMag05.Text = "Magnitud"
        Me.LblMag05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL2V1N
        '
        Me.TBRL2V1N.BackColor = System.Drawing.Color.White
        Me.TBRL2V1N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V1N.Location = New System.Drawing.Point(130, 0)
        Me.TBRL2V1N.Name = "TBRL2V1N"
        Me.TBRL2V1N.ReadOnly = True
        Me.TBRL2V1N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V1N.TabIndex = 2
        Me.TBRL2V1N.TabStop = False
        Me.TBRL2V1N.Text = ""
        Me.TBRL2V1N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V1N.Visible = False
        '
        'TBRL2V2N
        '
        Me.TBRL2V2N.BackColor = System.Drawing.Color.White
        Me.TBRL2V2N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V2N.Location = New System.Drawing.Point(186, 0)
        Me.TBRL2V2N.Name = "TBRL2V2N"
        Me.TBRL2V2N.ReadOnly = True
        Me.TBRL2V2N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V2N.TabIndex = 3
        Me.TBRL2V2N.TabStop = False
        Me.TBRL2V2N.Text = ""
        Me.TBRL2V2N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V2N.Visible = False
        '
        'TBRL2V3N
        '
        Me.TBRL2V3N.BackColor = System.Drawing.Color.White
        Me.TBRL2V3N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL2V3N.Location = New System.Drawing.Point(242, 0)
        Me.TBRL2V3N.Name = "TBRL2V3N"
        Me.TBRL2V3N.ReadOnly = True
        Me.TBRL2V3N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL2V3N.TabIndex = 4
        Me.TBRL2V3N.TabStop = False
        Me.TBRL2V3N.Text = ""
        Me.TBRL2V3N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL2V3N.Visible = False
        '
        'TBVal05
        '
        Me.TBVal05.BackColor = System.Drawing.Color.White
        Me.TBVal05.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal05.Location = New System.Drawing.Point(210, 6)
        Me.TBVal05.Name = "TBVal05"
        Me.TBVal05.ReadOnly = True
        Me.TBVal05.Size = New System.Drawing.Size(80, 21)
        Me.TBVal05.TabIndex = 1
        Me.TBVal05.TabStop = False
        Me.TBVal05.Text = ""
        Me.TBVal05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit05
        '
        Me.LblUnit05.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit05.ForeColor = System.Drawing.Color.White
        Me.LblUnit05.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit05.Name = "LblUnit05"
        Me.LblUnit05.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit05.TabIndex = 5
        Me.LblUnit05.Text = ""
        Me.LblUnit05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal05
        '
        Me.CBAdd2LogVal05.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal05.Name = "CBAdd2LogVal05"
        Me.CBAdd2LogVal05.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal05.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal05, "selecciona para incluir la lectura al listado")
        '
        'PnlVal06
        '
        Me.PnlVal06.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal06, Me.TBRL1V1N, Me.TBRL1V2N, Me.TBRL1V3N, Me.LblUnit06, Me.LblMag06, Me.CBAdd2LogVal06})
        Me.PnlVal06.Location = New System.Drawing.Point(0, 210)
        Me.PnlVal06.Name = "PnlVal06"
        Me.PnlVal06.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal06.TabIndex = 5
        '
        'LblMag06
        '
        Me.LblMag06.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag06.ForeColor = System.Drawing.Color.White
        Me.LblMag06.Location = New System.Drawing.Point(18, 6)
        Me.LblMag06.Name = "LblMag06"
        Me.LblMag06.Size = New System.Drawing.Size(190, 28)
        Me.LblMag06.TabIndex = 0
        Me.LblMag06.Text = "Magnitud"
        Me.LblMag06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBRL1V1N
        '
        Me.TBRL1V1N.BackColor = System.Drawing.Color.White
        Me.TBRL1V1N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V1N.Location = New System.Drawing.Point(130, 0)
        Me.TBRL1V1N.Name = "TBRL1V1N"
        Me.TBRL1V1N.ReadOnly = True
        Me.TBRL1V1N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V1N.TabIndex = 2
        Me.TBRL1V1N.TabStop = False
        Me.TBRL1V1N.Text = ""
        Me.TBRL1V1N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V1N.Visible = False
        '
        'TBRL1V2N
        '
        Me.TBRL1V2N.BackColor = System.Drawing.Color.White
        Me.TBRL1V2N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V2N.Location = New System.Drawing.Point(186, 0)
        Me.TBRL1V2N.Name = "TBRL1V2N"
        Me.TBRL1V2N.ReadOnly = True
        Me.TBRL1V2N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V2N.TabIndex = 3
        Me.TBRL1V2N.TabStop = False
        Me.TBRL1V2N.Text = ""
        Me.TBRL1V2N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V2N.Visible = False
        '
        'TBRL1V3N
        '
        Me.TBRL1V3N.BackColor = System.Drawing.Color.White
        Me.TBRL1V3N.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRL1V3N.Location = New System.Drawing.Point(242, 0)
        Me.TBRL1V3N.Name = "TBRL1V3N"
        Me.TBRL1V3N.ReadOnly = True
        Me.TBRL1V3N.Size = New System.Drawing.Size(56, 21)
        Me.TBRL1V3N.TabIndex = 4
        Me.TBRL1V3N.TabStop = False
        Me.TBRL1V3N.Text = ""
        Me.TBRL1V3N.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBRL1V3N.Visible = False
        '
        'TBVal06
        '
        Me.TBVal06.BackColor = System.Drawing.Color.White
        Me.TBVal06.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal06.Location = New System.Drawing.Point(210, 6)
        Me.TBVal06.Name = "TBVal06"
        Me.TBVal06.ReadOnly = True
        Me.TBVal06.Size = New System.Drawing.Size(80, 21)
        Me.TBVal06.TabIndex = 1
        Me.TBVal06.TabStop = False
        Me.TBVal06.Text = ""
        Me.TBVal06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit06
        '
        Me.LblUnit06.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit06.ForeColor = System.Drawing.Color.White
        Me.LblUnit06.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit06.Name = "LblUnit06"
        Me.LblUnit06.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit06.TabIndex = 5
        Me.LblUnit06.Text = ""
        Me.LblUnit06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal06
        '
        Me.CBAdd2LogVal06.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal06.Name = "CBAdd2LogVal06"
        Me.CBAdd2LogVal06.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal06.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal06, "selecciona para incluir la lectura al listado")
        '
        'PnlVal07
        '
        Me.PnlVal07.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal07, Me.LblUnit07, Me.LblMag07, Me.CBAdd2LogVal07})
        Me.PnlVal07.Location = New System.Drawing.Point(0, 252)
        Me.PnlVal07.Name = "PnlVal07"
        Me.PnlVal07.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal07.TabIndex = 6
        '
        'LblMag07
        '
        Me.LblMag07.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag07.ForeColor = System.Drawing.Color.White
        Me.LblMag07.Location = New System.Drawing.Point(18, 6)
        Me.LblMag07.Name = "LblMag07"
        Me.LblMag07.Size = New System.Drawing.Size(190, 28)
        Me.LblMag07.TabIndex = 0
        Me.LblMag07.Text = "Magnitud"
        Me.LblMag07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBVal07
        '
        Me.TBVal07.BackColor = System.Drawing.Color.White
        Me.TBVal07.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal07.Location = New System.Drawing.Point(210, 6)
        Me.TBVal07.Name = "TBVal07"
        Me.TBVal07.ReadOnly = True
        Me.TBVal07.Size = New System.Drawing.Size(80, 21)
        Me.TBVal07.TabIndex = 1
        Me.TBVal07.TabStop = False
        Me.TBVal07.Text = ""
        Me.TBVal07.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit07
        '
        Me.LblUnit07.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit07.ForeColor = System.Drawing.Color.White
        Me.LblUnit07.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit07.Name = "LblUnit07"
        Me.LblUnit07.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit07.TabIndex = 5
        Me.LblUnit07.Text = ""
        Me.LblUnit07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal07
        '
        Me.CBAdd2LogVal07.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal07.Name = "CBAdd2LogVal07"
        Me.CBAdd2LogVal07.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal07.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal07, "selecciona para incluir la lectura al listado")
        '
        'PnlVal08
        '
        Me.PnlVal08.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal08, Me.LblUnit08, Me.LblMag08, Me.CBAdd2LogVal08})
        Me.PnlVal08.Location = New System.Drawing.Point(0, 294)
        Me.PnlVal08.Name = "PnlVal08"
        Me.PnlVal08.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal08.TabIndex = 7
        '
        'LblMag08
        '
        Me.LblMag08.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag08.ForeColor = System.Drawing.Color.White
        Me.LblMag08.Location = New System.Drawing.Point(18, 6)
        Me.LblMag08.Name = "LblMag08"
        Me.LblMag08.Size = New System.Drawing.Size(190, 28)
        Me.LblMag08.TabIndex = 0
        Me.LblMag08.Text = "Magnitud"
        Me.LblMag08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBVal08
        '
        Me.TBVal08.BackColor = System.Drawing.Color.White
        Me.TBVal08.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal08.Location = New System.Drawing.Point(210, 6)
        Me.TBVal08.Name = "TBVal08"
        Me.TBVal08.ReadOnly = True
        Me.TBVal08.Size = New System.Drawing.Size(80, 21)
        Me.TBVal08.TabIndex = 1
        Me.TBVal08.TabStop = False
        Me.TBVal08.Text = ""
        Me.TBVal08.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit08
        '
        Me.LblUnit08.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit08.ForeColor = System.Drawing.Color.White
        Me.LblUnit08.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit08.Name = "LblUnit08"
        Me.LblUnit08.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit08.TabIndex = 5
        Me.LblUnit08.Text = ""
        Me.LblUnit08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal08
        '
        Me.CBAdd2LogVal08.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal08.Name = "CBAdd2LogVal08"
        Me.CBAdd2LogVal08.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal08.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal08, "selecciona para incluir la lectura al listado")
        '
        'PnlVal09
        '
        Me.PnlVal09.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal09, Me.LblUnit09, Me.LblMag09, Me.CBAdd2LogVal09})
        Me.PnlVal09.Location = New System.Drawing.Point(0, 336)
        Me.PnlVal09.Name = "PnlVal09"
        Me.PnlVal09.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal09.TabIndex = 8
        '
        'LblMag09
        '
        Me.LblMag09.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag09.ForeColor = System.Drawing.Color.White
        Me.LblMag09.Location = New System.Drawing.Point(18, 6)
        Me.LblMag09.Name = "LblMag09"
        Me.LblMag09.Size = New System.Drawing.Size(190, 28)
        Me.LblMag09.TabIndex = 0
        Me.LblMag09.Text = "Magnitud"
        Me.LblMag09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBVal09
        '
        Me.TBVal09.BackColor = System.Drawing.Color.White
        Me.TBVal09.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal09.Location = New System.Drawing.Point(210, 6)
        Me.TBVal09.Name = "TBVal09"
        Me.TBVal09.ReadOnly = True
        Me.TBVal09.Size = New System.Drawing.Size(80, 21)
        Me.TBVal09.TabIndex = 1
        Me.TBVal09.TabStop = False
        Me.TBVal09.Text = ""
        Me.TBVal09.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit09
        '
        Me.LblUnit09.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit09.ForeColor = System.Drawing.Color.White
        Me.LblUnit09.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit09.Name = "LblUnit09"
        Me.LblUnit09.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit09.TabIndex = 5
        Me.LblUnit09.Text = ""
        Me.LblUnit09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal09
        '
        Me.CBAdd2LogVal09.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal09.Name = "CBAdd2LogVal09"
        Me.CBAdd2LogVal09.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal09.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal09, "selecciona para incluir la lectura al listado")
        '
        'PnlVal10
        '
        Me.PnlVal10.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBVal10, Me.LblUnit10, Me.LblMag10, Me.CBAdd2LogVal10})
        Me.PnlVal10.Location = New System.Drawing.Point(0, 378)
        Me.PnlVal10.Name = "PnlVal10"
        Me.PnlVal10.Size = New System.Drawing.Size(402, 40)
        Me.PnlVal10.TabIndex = 9
        '
        'LblMag10
        '
        Me.LblMag10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMag10.ForeColor = System.Drawing.Color.White
        Me.LblMag10.Location = New System.Drawing.Point(18, 6)
        Me.LblMag10.Name = "LblMag10"
        Me.LblMag10.Size = New System.Drawing.Size(190, 28)
        Me.LblMag10.TabIndex = 0
        Me.LblMag10.Text = "Magnitud"
        Me.LblMag10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBVal10
        '
        Me.TBVal10.BackColor = System.Drawing.Color.White
        Me.TBVal10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBVal10.Location = New System.Drawing.Point(210, 6)
        Me.TBVal10.Name = "TBVal10"
        Me.TBVal10.ReadOnly = True
        Me.TBVal10.Size = New System.Drawing.Size(80, 21)
        Me.TBVal10.TabIndex = 1
        Me.TBVal10.TabStop = False
        Me.TBVal10.Text = ""
        Me.TBVal10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblUnit10
        '
        Me.LblUnit10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnit10.ForeColor = System.Drawing.Color.White
        Me.LblUnit10.Location = New System.Drawing.Point(294, 6)
        Me.LblUnit10.Name = "LblUnit10"
        Me.LblUnit10.Size = New System.Drawing.Size(100, 28)
        Me.LblUnit10.TabIndex = 5
        Me.LblUnit10.Text = ""
        Me.LblUnit10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CBAdd2LogVal10
        '
        Me.CBAdd2LogVal10.Location = New System.Drawing.Point(2, 12)
        Me.CBAdd2LogVal10.Name = "CBAdd2LogVal10"
        Me.CBAdd2LogVal10.Size = New System.Drawing.Size(16, 16)
        Me.CBAdd2LogVal10.TabIndex = 6
        Me.ToolTipuCDisplay.SetToolTip(Me.CBAdd2LogVal10, "selecciona para incluir la lectura al listado")
        '
        'BtnPooling
        '
        Me.BtnPooling.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPooling.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPooling.ImageIndex = 0
        Me.BtnPooling.ImageList = Me.iListuCDisplay
        Me.BtnPooling.Location = New System.Drawing.Point(4, 428)
        Me.BtnPooling.Name = "BtnPooling"
        Me.BtnPooling.Size = New System.Drawing.Size(110, 40)
        Me.BtnPooling.TabIndex = 10
        Me.BtnPooling.Text = "Continuo"
        Me.BtnPooling.UseVisualStyleBackColor = True
        '
        'iListuCDisplay
        '
        Me.iListuCDisplay.ImageSize = New System.Drawing.Size(16, 16)
        Me.iListuCDisplay.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.iListuCDisplay.Images.Add(New System.Drawing.Bitmap(16, 16))
        '
        'LblRL1
        '
        Me.LblRL1.BackColor = System.Drawing.Color.Silver
        Me.LblRL1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRL1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRL1.Location = New System.Drawing.Point(126, 436)
        Me.LblRL1.Name = "LblRL1"
        Me.LblRL1.Size = New System.Drawing.Size(64, 24)
        Me.LblRL1.TabIndex = 11
        Me.LblRL1.Text = "RELÉ1"
        Me.LblRL1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRL2
        '
        Me.LblRL2.BackColor = System.Drawing.Color.Silver
        Me.LblRL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRL2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRL2.Location = New System.Drawing.Point(196, 436)
        Me.LblRL2.Name = "LblRL2"
        Me.LblRL2.Size = New System.Drawing.Size(64, 24)
        Me.LblRL2.TabIndex = 12
        Me.LblRL2.Text = "RELÉ2"
        Me.LblRL2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRL3
        '
        Me.LblRL3.BackColor = System.Drawing.Color.Silver
        Me.LblRL3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRL3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRL3.Location = New System.Drawing.Point(266, 436)
        Me.LblRL3.Name = "LblRL3"
        Me.LblRL3.Size = New System.Drawing.Size(64, 24)
        Me.LblRL3.TabIndex = 13
        Me.LblRL3.Text = "RELÉ3"
        Me.LblRL3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uCDisplay
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PnlVal01, Me.PnlVal02, Me.PnlVal03, Me.PnlVal04, Me.PnlVal05, Me.PnlVal06, Me.PnlVal07, Me.PnlVal08, Me.PnlVal09, Me.PnlVal10, Me.BtnPooling, Me.LblRL1, Me.LblRL2, Me.LblRL3})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uCDisplay"
        Me.Size = New System.Drawing.Size(402, 474)
        Me.PnlVal01.ResumeLayout(False)
        Me.PnlVal02.ResumeLayout(False)
        Me.PnlVal03.ResumeLayout(False)
        Me.PnlVal04.ResumeLayout(False)
        Me.PnlVal05.ResumeLayout(False)
        Me.PnlVal06.ResumeLayout(False)
        Me.PnlVal07.ResumeLayout(False)
        Me.PnlVal08.ResumeLayout(False)
        Me.PnlVal09.ResumeLayout(False)
        Me.PnlVal10.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlVal01 As System.Windows.Forms.Panel
    Friend WithEvents LblMag01 As System.Windows.Forms.Label
    Friend WithEvents TBVal01 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit01 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal01 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal02 As System.Windows.Forms.Panel
    Friend WithEvents LblMag02 As System.Windows.Forms.Label
    Friend WithEvents TBVal02 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit02 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal02 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal03 As System.Windows.Forms.Panel
    Friend WithEvents LblMag03 As System.Windows.Forms.Label
    Friend WithEvents TBVal03 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit03 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal03 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal04 As System.Windows.Forms.Panel
    Friend WithEvents LblMag04 As System.Windows.Forms.Label
    Friend WithEvents TBVal04 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit04 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal04 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal05 As System.Windows.Forms.Panel
    Friend WithEvents LblMag05 As System.Windows.Forms.Label
    Friend WithEvents TBVal05 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit05 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal05 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal06 As System.Windows.Forms.Panel
    Friend WithEvents LblMag06 As System.Windows.Forms.Label
    Friend WithEvents TBVal06 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit06 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal06 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal07 As System.Windows.Forms.Panel
    Friend WithEvents LblMag07 As System.Windows.Forms.Label
    Friend WithEvents TBVal07 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit07 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal07 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal08 As System.Windows.Forms.Panel
    Friend WithEvents LblMag08 As System.Windows.Forms.Label
    Friend WithEvents TBVal08 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit08 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal08 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal09 As System.Windows.Forms.Panel
    Friend WithEvents LblMag09 As System.Windows.Forms.Label
    Friend WithEvents TBVal09 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit09 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal09 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlVal10 As System.Windows.Forms.Panel
    Friend WithEvents LblMag10 As System.Windows.Forms.Label
    Friend WithEvents TBVal10 As System.Windows.Forms.TextBox
    Friend WithEvents LblUnit10 As System.Windows.Forms.Label
    Friend WithEvents CBAdd2LogVal10 As System.Windows.Forms.CheckBox
    Friend WithEvents TBRL1V12 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL1V13 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL1V23 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL1V1N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL1V2N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL1V3N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V12 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V13 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V23 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V1N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V2N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL2V3N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V12 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V13 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V23 As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V1N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V2N As System.Windows.Forms.TextBox
    Friend WithEvents TBRL3V3N As System.Windows.Forms.TextBox
    Friend WithEvents BtnPooling As System.Windows.Forms.Button
    Friend WithEvents iListuCDisplay As System.Windows.Forms.ImageList
    Friend WithEvents LblRL1 As System.Windows.Forms.Label
    Friend WithEvents LblRL2 As System.Windows.Forms.Label
    Friend WithEvents LblRL3 As System.Windows.Forms.Label
    Friend WithEvents ToolTipuCDisplay As System.Windows.Forms.ToolTip

End Class
