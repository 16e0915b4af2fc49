<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uC420
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.CMBSel420 = New System.Windows.Forms.ComboBox()
        Me.Lbl4mA = New System.Windows.Forms.Label()
        Me.Lbl20mA = New System.Windows.Forms.Label()
        Me.TB4mA = New System.Windows.Forms.TextBox()
        Me.TB20mA = New System.Windows.Forms.TextBox()
        Me.LblTitol = New System.Windows.Forms.Label()
        Me.LblMagSel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblExtSup = New System.Windows.Forms.Label()
        Me.LblExtInf = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMBSel420
        '
        Me.CMBSel420.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBSel420.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBSel420.Location = New System.Drawing.Point(40, 24)
        Me.CMBSel420.Name = "CMBSel420"
        Me.CMBSel420.Size = New System.Drawing.Size(120, 21)
        Me.CMBSel420.TabIndex = 189
        '
        'Lbl4mA
        '
        Me.Lbl4mA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl4mA.Location = New System.Drawing.Point(56, 88)
        Me.Lbl4mA.Name = "Lbl4mA"
        Me.Lbl4mA.Size = New System.Drawing.Size(40, 16)
        Me.Lbl4mA.TabIndex = 192
        Me.Lbl4mA.Text = "4mA"
        Me.Lbl4mA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl20mA
        '
        Me.Lbl20mA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl20mA.Location = New System.Drawing.Point(56, 120)
        Me.Lbl20mA.Name = "Lbl20mA"
        Me.Lbl20mA.Size = New System.Drawing.Size(40, 16)
        Me.Lbl20mA.TabIndex = 193
        Me.Lbl20mA.Text = "20mA"
        Me.Lbl20mA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TB4mA
        '
        Me.TB4mA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB4mA.Location = New System.Drawing.Point(104, 88)
        Me.TB4mA.Name = "TB4mA"
        Me.TB4mA.Size = New System.Drawing.Size(40, 21)
        Me.TB4mA.TabIndex = 190
        Me.TB4mA.Text = ""
        Me.TB4mA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB20mA
        '
        Me.TB20mA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB20mA.Location = New System.Drawing.Point(104, 120)
        Me.TB20mA.Name = "TB20mA"
        Me.TB20mA.Size = New System.Drawing.Size(40, 21)
        Me.TB20mA.TabIndex = 191
        Me.TB20mA.Text = ""
        Me.TB20mA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblTitol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitol.ForeColor = System.Drawing.Color.Navy
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(216, 23)
        Me.LblTitol.TabIndex = 195
        Me.LblTitol.Text = "4-20mA"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblMagSel
        '
        Me.LblMagSel.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblMagSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblMagSel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblMagSel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMagSel.Name = "LblMagSel"
        Me.LblMagSel.Size = New System.Drawing.Size(196, 21)
        Me.LblMagSel.TabIndex = 196
        Me.LblMagSel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.CMBSel420, Me.LblMagSel})
        Me.Panel1.Location = New System.Drawing.Point(8, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 56)
        Me.Panel1.TabIndex = 197
        '
        'LblExtSup
        '
        Me.LblExtSup.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtSup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExtSup.Location = New System.Drawing.Point(160, 104)
        Me.LblExtSup.Name = "LblExtSup"
        Me.LblExtSup.Size = New System.Drawing.Size(40, 21)
        Me.LblExtSup.TabIndex = 199
        Me.LblExtSup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblExtInf
        '
        Me.LblExtInf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtInf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExtInf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblExtInf.Location = New System.Drawing.Point(16, 104)
        Me.LblExtInf.Name = "LblExtInf"
        Me.LblExtInf.Size = New System.Drawing.Size(40, 21)
        Me.LblExtInf.TabIndex = 198
        Me.LblExtInf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uC420
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSup, Me.LblExtInf, Me.Panel1, Me.LblTitol, Me.Lbl4mA, Me.Lbl20mA, Me.TB4mA, Me.TB20mA})
        Me.Name = "uC420"
        Me.Size = New System.Drawing.Size(216, 152)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TB20mA As System.Windows.Forms.TextBox
    Friend WithEvents CMBSel420 As System.Windows.Forms.ComboBox
    Friend WithEvents TB4mA As System.Windows.Forms.TextBox
    Friend WithEvents Lbl4mA As System.Windows.Forms.Label
    Friend WithEvents Lbl20mA As System.Windows.Forms.Label
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblExtInf As System.Windows.Forms.Label
    Friend WithEvents LblExtSup As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblMagSel As System.Windows.Forms.Label

End Class
