<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uC6Moduls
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
    Friend WithEvents LblProp2 As System.Windows.Forms.Label
    Friend WithEvents LblProp1 As System.Windows.Forms.Label
    Friend WithEvents LblProp3 As System.Windows.Forms.Label
    Friend WithEvents LblProp4 As System.Windows.Forms.Label
    Friend WithEvents LblProp5 As System.Windows.Forms.Label
    Friend WithEvents LblProp6 As System.Windows.Forms.Label
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents TBProp6 As System.Windows.Forms.TextBox
    Friend WithEvents TBProp5 As System.Windows.Forms.TextBox
    Friend WithEvents TBProp4 As System.Windows.Forms.TextBox
    Friend WithEvents TBProp1 As System.Windows.Forms.TextBox
    Friend WithEvents TBProp2 As System.Windows.Forms.TextBox
    Friend WithEvents TBProp3 As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TBProp2 = New System.Windows.Forms.TextBox
        Me.TBProp4 = New System.Windows.Forms.TextBox
        Me.LblProp1 = New System.Windows.Forms.Label
        Me.LblProp2 = New System.Windows.Forms.Label
        Me.TBProp1 = New System.Windows.Forms.TextBox
        Me.LblProp3 = New System.Windows.Forms.Label
        Me.LblProp4 = New System.Windows.Forms.Label
        Me.LblProp5 = New System.Windows.Forms.Label
        Me.LblProp6 = New System.Windows.Forms.Label
        Me.TBProp6 = New System.Windows.Forms.TextBox
        Me.TBProp3 = New System.Windows.Forms.TextBox
        Me.TBProp5 = New System.Windows.Forms.TextBox
        Me.LblTitol = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TBProp2
        '
        Me.TBProp2.Enabled = False
        Me.TBProp2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp2.Location = New System.Drawing.Point(96, 160)
        Me.TBProp2.Name = "TBProp2"
        Me.TBProp2.Size = New System.Drawing.Size(56, 21)
        Me.TBProp2.TabIndex = 131
        Me.TBProp2.Text = ""
        Me.TBProp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBProp4
        '
        Me.TBProp4.Enabled = False
        Me.TBProp4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp4.Location = New System.Drawing.Point(96, 96)
        Me.TBProp4.Name = "TBProp4"
        Me.TBProp4.Size = New System.Drawing.Size(56, 21)
        Me.TBProp4.TabIndex = 133
        Me.TBProp4.Text = ""
        Me.TBProp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblProp1
        '
        Me.LblProp1.Enabled = False
        Me.LblProp1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp1.Location = New System.Drawing.Point(8, 192)
        Me.LblProp1.Name = "LblProp1"
        Me.LblProp1.Size = New System.Drawing.Size(72, 16)
        Me.LblProp1.TabIndex = 141
        Me.LblProp1.Text = "% Mod1"
        Me.LblProp1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProp2
        '
        Me.LblProp2.Enabled = False
        Me.LblProp2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp2.Location = New System.Drawing.Point(8, 160)
        Me.LblProp2.Name = "LblProp2"
        Me.LblProp2.Size = New System.Drawing.Size(72, 16)
        Me.LblProp2.TabIndex = 140
        Me.LblProp2.Text = "% Mod2"
        Me.LblProp2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TBProp1
        '
        Me.TBProp1.Enabled = False
        Me.TBProp1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp1.Location = New System.Drawing.Point(96, 192)
        Me.TBProp1.Name = "TBProp1"
        Me.TBProp1.Size = New System.Drawing.Size(56, 21)
        Me.TBProp1.TabIndex = 130
        Me.TBProp1.Text = ""
        Me.TBProp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblProp3
        '
        Me.LblProp3.Enabled = False
        Me.LblProp3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp3.Location = New System.Drawing.Point(8, 128)
        Me.LblProp3.Name = "LblProp3"
        Me.LblProp3.Size = New System.Drawing.Size(72, 16)
        Me.LblProp3.TabIndex = 139
        Me.LblProp3.Text = "% Mod3"
        Me.LblProp3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProp4
        '
        Me.LblProp4.Enabled = False
        Me.LblProp4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp4.Location = New System.Drawing.Point(8, 96)
        Me.LblProp4.Name = "LblProp4"
        Me.LblProp4.Size = New System.Drawing.Size(72, 16)
        Me.LblProp4.TabIndex = 138
        Me.LblProp4.Text = "% Mod4"
        Me.LblProp4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProp5
        '
        Me.LblProp5.Enabled = False
        Me.LblProp5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp5.Location = New System.Drawing.Point(8, 64)
        Me.LblProp5.Name = "LblProp5"
        Me.LblProp5.Size = New System.Drawing.Size(72, 16)
        Me.LblProp5.TabIndex = 137
        Me.LblProp5.Text = "% Mod5"
        Me.LblProp5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblProp6
        '
        Me.LblProp6.Enabled = False
        Me.LblProp6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProp6.Location = New System.Drawing.Point(8, 32)
        Me.LblProp6.Name = "LblProp6"
        Me.LblProp6.Size = New System.Drawing.Size(72, 16)
        Me.LblProp6.TabIndex = 136
        Me.LblProp6.Text = "% Mod6"
        Me.LblProp6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TBProp6
        '
        Me.TBProp6.Enabled = False
        Me.TBProp6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp6.Location = New System.Drawing.Point(96, 32)
        Me.TBProp6.Name = "TBProp6"
        Me.TBProp6.Size = New System.Drawing.Size(56, 21)
        Me.TBProp6.TabIndex = 135
        Me.TBProp6.Text = ""
        Me.TBProp6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBProp3
        '
        Me.TBProp3.Enabled = False
        Me.TBProp3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp3.Location = New System.Drawing.Point(96, 128)
        Me.TBProp3.Name = "TBProp3"
        Me.TBProp3.Size = New System.Drawing.Size(56, 21)
        Me.TBProp3.TabIndex = 132
        Me.TBProp3.Text = ""
        Me.TBProp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBProp5
        '
        Me.TBProp5.Enabled = False
        Me.TBProp5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBProp5.Location = New System.Drawing.Point(96, 64)
        Me.TBProp5.Name = "TBProp5"
        Me.TBProp5.Size = New System.Drawing.Size(56, 21)
        Me.TBProp5.TabIndex = 134
        Me.TBProp5.Text = ""
        Me.TBProp5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(168, 23)
        Me.LblTitol.TabIndex = 142
        Me.LblTitol.Text = "PROPORCIÓ MANUAL"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uC6Moduls
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblTitol, Me.TBProp2, Me.TBProp4, Me.LblProp1, Me.LblProp2, Me.TBProp1, Me.LblProp3, Me.LblProp4, Me.LblProp5, Me.LblProp6, Me.TBProp6, Me.TBProp3, Me.TBProp5})
        Me.Name = "uC6Moduls"
        Me.Size = New System.Drawing.Size(168, 232)
        Me.ResumeLayout(False)

    End Sub

End Class
