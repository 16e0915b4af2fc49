<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCInfoGral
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
        Me.LblDescripcio = New System.Windows.Forms.Label
        Me.txtNode = New System.Windows.Forms.TextBox
        Me.etVersio = New System.Windows.Forms.Label
        Me.txtVersio = New System.Windows.Forms.Label
        Me.etNode = New System.Windows.Forms.Label
        Me.TxtBDescripcio = New System.Windows.Forms.TextBox
        Me.LblTitol = New System.Windows.Forms.Label
        Me.TBInf1 = New System.Windows.Forms.TextBox
        Me.LblInf1 = New System.Windows.Forms.Label
        Me.TBInf2 = New System.Windows.Forms.TextBox
        Me.LblInf2 = New System.Windows.Forms.Label
        Me.TBInf3 = New System.Windows.Forms.TextBox
        Me.LblInf3 = New System.Windows.Forms.Label
        Me.CMBInf4 = New System.Windows.Forms.ComboBox
        Me.LblCmbInf4 = New System.Windows.Forms.Label
        Me.LblCmbInf5 = New System.Windows.Forms.Label
        Me.CMBInf5 = New System.Windows.Forms.ComboBox
        Me.CBInf7 = New System.Windows.Forms.CheckBox
        Me.LblCmbInf6 = New System.Windows.Forms.Label
        Me.CMBInf6 = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'LblDescripcio
        '
        Me.LblDescripcio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDescripcio.Location = New System.Drawing.Point(8, 256)
        Me.LblDescripcio.Name = "LblDescripcio"
        Me.LblDescripcio.Size = New System.Drawing.Size(72, 16)
        Me.LblDescripcio.TabIndex = 139
        Me.LblDescripcio.Text = "Descripcion"
        '
        'txtNode
        '
        Me.txtNode.Enabled = False
        Me.txtNode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNode.Location = New System.Drawing.Point(144, 64)
        Me.txtNode.Name = "txtNode"
        Me.txtNode.Size = New System.Drawing.Size(24, 21)
        Me.txtNode.TabIndex = 134
        Me.txtNode.Text = "31"
        Me.txtNode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'etVersio
        '
        Me.etVersio.BackColor = System.Drawing.Color.Transparent
        Me.etVersio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etVersio.ForeColor = System.Drawing.Color.Navy
        Me.etVersio.Location = New System.Drawing.Point(8, 32)
        Me.etVersio.Name = "etVersio"
        Me.etVersio.Size = New System.Drawing.Size(128, 16)
        Me.etVersio.TabIndex = 137
        Me.etVersio.Text = "Versió"
        Me.etVersio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVersio
        '
        Me.txtVersio.BackColor = System.Drawing.Color.White
        Me.txtVersio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtVersio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersio.Location = New System.Drawing.Point(144, 32)
        Me.txtVersio.Name = "txtVersio"
        Me.txtVersio.Size = New System.Drawing.Size(112, 20)
        Me.txtVersio.TabIndex = 136
        Me.txtVersio.Text = "0000000000"
        Me.txtVersio.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'etNode
        '
        Me.etNode.BackColor = System.Drawing.Color.Transparent
        Me.etNode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etNode.ForeColor = System.Drawing.Color.Navy
        Me.etNode.Location = New System.Drawing.Point(8, 64)
        Me.etNode.Name = "etNode"
        Me.etNode.Size = New System.Drawing.Size(128, 16)
        Me.etNode.TabIndex = 138
        Me.etNode.Text = "Node"
        Me.etNode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtBDescripcio
        '
        Me.TxtBDescripcio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBDescripcio.Location = New System.Drawing.Point(8, 272)
        Me.TxtBDescripcio.Multiline = True
        Me.TxtBDescripcio.Name = "TxtBDescripcio"
        Me.TxtBDescripcio.ReadOnly = True
        Me.TxtBDescripcio.Size = New System.Drawing.Size(248, 144)
        Me.TxtBDescripcio.TabIndex = 153
        Me.TxtBDescripcio.Text = ""
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LblTitol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(264, 23)
        Me.LblTitol.TabIndex = 140
        Me.LblTitol.Text = "INFORMACIÓ GENERAL"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBInf1
        '
        Me.TBInf1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBInf1.Location = New System.Drawing.Point(144, 112)
        Me.TBInf1.Name = "TBInf1"
        Me.TBInf1.Size = New System.Drawing.Size(40, 21)
        Me.TBInf1.TabIndex = 141
        Me.TBInf1.Text = ""
        Me.TBInf1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBInf1.Visible = False
        '
        'LblInf1
        '
        Me.LblInf1.BackColor = System.Drawing.Color.Transparent
        Me.LblInf1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInf1.ForeColor = System.Drawing.Color.Navy
        Me.LblInf1.Location = New System.Drawing.Point(8, 112)
        Me.LblInf1.Name = "LblInf1"
        Me.LblInf1.Size = New System.Drawing.Size(128, 16)
        Me.LblInf1.TabIndex = 142
        Me.LblInf1.Text = "LblInf1"
        Me.LblInf1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblInf1.Visible = False
        '
        'TBInf2
        '
        Me.TBInf2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBInf2.Location = New System.Drawing.Point(144, 136)
        Me.TBInf2.Name = "TBInf2"
        Me.TBInf2.Size = New System.Drawing.Size(40, 21)
        Me.TBInf2.TabIndex = 143
        Me.TBInf2.Text = ""
        Me.TBInf2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBInf2.Visible = False
        '
        'LblInf2
        '
        Me.LblInf2.BackColor = System.Drawing.Color.Transparent
        Me.LblInf2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInf2.ForeColor = System.Drawing.Color.Navy
        Me.LblInf2.Location = New System.Drawing.Point(8, 136)
        Me.LblInf2.Name = "LblInf2"
        Me.LblInf2.Size = New System.Drawing.Size(128, 16)
        Me.LblInf2.TabIndex = 144
        Me.LblInf2.Text = "LblInf2"
        Me.LblInf2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblInf2.Visible = False
        '
        'TBInf3
        '
        Me.TBInf3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBInf3.Location = New System.Drawing.Point(144, 160)
        Me.TBInf3.Name = "TBInf3"
        Me.TBInf3.Size = New System.Drawing.Size(40, 21)
        Me.TBInf3.TabIndex = 145
        Me.TBInf3.Text = ""
        Me.TBInf3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBInf3.Visible = False
        '
        'LblInf3
        '
        Me.LblInf3.BackColor = System.Drawing.Color.Transparent
        Me.LblInf3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInf3.ForeColor = System.Drawing.Color.Navy
        Me.LblInf3.Location = New System.Drawing.Point(8, 160)
        Me.LblInf3.Name = "LblInf3"
        Me.LblInf3.Size = New System.Drawing.Size(128, 16)
        Me.LblInf3.TabIndex = 146
        Me.LblInf3.Text = "LblInf3"
        Me.LblInf3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblInf3.Visible = False
        '
        'CMBInf4
        '
        Me.CMBInf4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBInf4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBInf4.Location = New System.Drawing.Point(144, 184)
        Me.CMBInf4.Name = "CMBInf4"
        Me.CMBInf4.Size = New System.Drawing.Size(112, 21)
        Me.CMBInf4.TabIndex = 147
        Me.CMBInf4.Text = "CMBInf4"
        Me.CMBInf4.Visible = False
        '
        'LblCmbInf4
        '
        Me.LblCmbInf4.BackColor = System.Drawing.Color.Transparent
        Me.LblCmbInf4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCmbInf4.ForeColor = System.Drawing.Color.Navy
        Me.LblCmbInf4.Location = New System.Drawing.Point(8, 184)
        Me.LblCmbInf4.Name = "LblCmbInf4"
        Me.LblCmbInf4.Size = New System.Drawing.Size(128, 21)
        Me.LblCmbInf4.TabIndex = 148
        Me.LblCmbInf4.Text = "LblCmbInf4"
        Me.LblCmbInf4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblCmbInf4.Visible = False
        '
        'LblCmbInf5
        '
        Me.LblCmbInf5.BackColor = System.Drawing.Color.Transparent
        Me.LblCmbInf5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCmbInf5.ForeColor = System.Drawing.Color.Navy
        Me.LblCmbInf5.Location = New System.Drawing.Point(8, 208)
        Me.LblCmbInf5.Name = "LblCmbInf5"
        Me.LblCmbInf5.Size = New System.Drawing.Size(128, 21)
        Me.LblCmbInf5.TabIndex = 150
        Me.LblCmbInf5.Text = "LblCmbInf5"
        Me.LblCmbInf5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblCmbInf5.Visible = False
        '
        'CMBInf5
        '
        Me.CMBInf5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBInf5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBInf5.Location = New System.Drawing.Point(144, 208)
        Me.CMBInf5.Name = "CMBInf5"
        Me.CMBInf5.Size = New System.Drawing.Size(112, 21)
        Me.CMBInf5.TabIndex = 149
        Me.CMBInf5.Text = "CMBInf5"
        Me.CMBInf5.Visible = False
        '
        'CBInf7
        '
        Me.CBInf7.BackColor = System.Drawing.SystemColors.Control
        Me.CBInf7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CBInf7.ForeColor = System.Drawing.Color.Navy
        Me.CBInf7.Location = New System.Drawing.Point(8, 88)
        Me.CBInf7.Name = "CBInf7"
        Me.CBInf7.Size = New System.Drawing.Size(152, 24)
        Me.CBInf7.TabIndex = 140
        Me.CBInf7.Text = "CBInf7"
        Me.CBInf7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CBInf7.Visible = False
        '
        'LblCmbInf6
        '
        Me.LblCmbInf6.BackColor = System.Drawing.Color.Transparent
        Me.LblCmbInf6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCmbInf6.ForeColor = System.Drawing.Color.Navy
        Me.LblCmbInf6.Location = New System.Drawing.Point(8, 232)
        Me.LblCmbInf6.Name = "LblCmbInf6"
        Me.LblCmbInf6.Size = New System.Drawing.Size(128, 21)
        Me.LblCmbInf6.TabIndex = 155
        Me.LblCmbInf6.Text = "LblCmbInf6"
        Me.LblCmbInf6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblCmbInf6.Visible = False
        '
        'CMBInf6
        '
        Me.CMBInf6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBInf6.Location = New System.Drawing.Point(144, 232)
        Me.CMBInf6.Name = "CMBInf6"
        Me.CMBInf6.Size = New System.Drawing.Size(112, 21)
        Me.CMBInf6.TabIndex = 154
        Me.CMBInf6.Text = "CMBInf6"
        Me.CMBInf6.Visible = False
        '
        'uCInfoGral
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblCmbInf6, Me.CMBInf6, Me.CBInf7, Me.LblCmbInf5, Me.CMBInf5, Me.LblCmbInf4, Me.CMBInf4, Me.TBInf3, Me.LblInf3, Me.TBInf2, Me.LblInf2, Me.TBInf1, Me.LblInf1, Me.LblTitol, Me.LblDescripcio, Me.txtNode, Me.etVersio, Me.txtVersio, Me.etNode, Me.TxtBDescripcio})
        Me.Name = "uCInfoGral"
        Me.Size = New System.Drawing.Size(264, 424)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CMBInf6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtVersio As System.Windows.Forms.Label
    Friend WithEvents txtNode As System.Windows.Forms.TextBox
    Friend WithEvents TBInf1 As System.Windows.Forms.TextBox
    Friend WithEvents TBInf2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBDescripcio As System.Windows.Forms.TextBox
    Friend WithEvents LblInf2 As System.Windows.Forms.Label
    Friend WithEvents CMBInf4 As System.Windows.Forms.ComboBox
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblInf1 As System.Windows.Forms.Label
    Friend WithEvents TBInf3 As System.Windows.Forms.TextBox
    Friend WithEvents CMBInf5 As System.Windows.Forms.ComboBox
    Friend WithEvents CBInf7 As System.Windows.Forms.CheckBox
    Friend WithEvents LblDescripcio As System.Windows.Forms.Label
    Friend WithEvents etVersio As System.Windows.Forms.Label
    Friend WithEvents etNode As System.Windows.Forms.Label
    Friend WithEvents LblInf3 As System.Windows.Forms.Label
    Friend WithEvents LblCmbInf6 As System.Windows.Forms.Label
    Friend WithEvents LblCmbInf4 As System.Windows.Forms.Label
    Friend WithEvents LblCmbInf5 As System.Windows.Forms.Label

End Class
