Partial Class uCHist
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TBHist1 = New System.Windows.Forms.TextBox
        Me.LblMagnitud1 = New System.Windows.Forms.Label
        Me.BtnResetHistoric = New System.Windows.Forms.Button
        Me.TBHist2 = New System.Windows.Forms.TextBox
        Me.LblMagnitud2 = New System.Windows.Forms.Label
        Me.TBHist3 = New System.Windows.Forms.TextBox
        Me.LblMagnitud3 = New System.Windows.Forms.Label
        Me.TBHist4 = New System.Windows.Forms.TextBox
        Me.LblMagnitud4 = New System.Windows.Forms.Label
        Me.LblTitol = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TBHist1
        '
        Me.TBHist1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBHist1.Location = New System.Drawing.Point(160, 33)
        Me.TBHist1.Name = "TBHist1"
        Me.TBHist1.ReadOnly = True
        Me.TBHist1.Size = New System.Drawing.Size(48, 21)
        Me.TBHist1.TabIndex = 111
        Me.TBHist1.Text = ""
        Me.TBHist1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBHist1.Visible = False
        '
        'LblMagnitud1
        '
        Me.LblMagnitud1.BackColor = System.Drawing.Color.Transparent
        Me.LblMagnitud1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMagnitud1.ForeColor = System.Drawing.Color.Navy
        Me.LblMagnitud1.Location = New System.Drawing.Point(8, 33)
        Me.LblMagnitud1.Name = "LblMagnitud1"
        Me.LblMagnitud1.Size = New System.Drawing.Size(144, 24)
        Me.LblMagnitud1.TabIndex = 112
        Me.LblMagnitud1.Text = "Magnitud"
        Me.LblMagnitud1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblMagnitud1.Visible = False
        '
        'BtnResetHistoric
        '
        Me.BtnResetHistoric.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnResetHistoric.Location = New System.Drawing.Point(16, 168)
        Me.BtnResetHistoric.Name = "BtnResetHistoric"
        Me.BtnResetHistoric.Size = New System.Drawing.Size(176, 16)
        Me.BtnResetHistoric.TabIndex = 154
        Me.BtnResetHistoric.Text = "Posta a cero"
        Me.BtnResetHistoric.Visible = False
        '
        'TBHist2
        '
        Me.TBHist2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBHist2.Location = New System.Drawing.Point(160, 67)
        Me.TBHist2.Name = "TBHist2"
        Me.TBHist2.ReadOnly = True
        Me.TBHist2.Size = New System.Drawing.Size(48, 21)
        Me.TBHist2.TabIndex = 149
        Me.TBHist2.Text = ""
        Me.TBHist2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBHist2.Visible = False
        '
        'LblMagnitud2
        '
        Me.LblMagnitud2.BackColor = System.Drawing.Color.Transparent
        Me.LblMagnitud2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMagnitud2.ForeColor = System.Drawing.Color.Navy
        Me.LblMagnitud2.Location = New System.Drawing.Point(8, 67)
        Me.LblMagnitud2.Name = "LblMagnitud2"
        Me.LblMagnitud2.Size = New System.Drawing.Size(144, 24)
        Me.LblMagnitud2.TabIndex = 150
        Me.LblMagnitud2.Text = "Magnitud"
        Me.LblMagnitud2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblMagnitud2.Visible = False
        '
        'TBHist3
        '
        Me.TBHist3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBHist3.Location = New System.Drawing.Point(160, 101)
        Me.TBHist3.Name = "TBHist3"
        Me.TBHist3.ReadOnly = True
        Me.TBHist3.Size = New System.Drawing.Size(48, 21)
        Me.TBHist3.TabIndex = 151
        Me.TBHist3.Text = ""
        Me.TBHist3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBHist3.Visible = False
        '
        'LblMagnitud3
        '
        Me.LblMagnitud3.BackColor = System.Drawing.Color.Transparent
        Me.LblMagnitud3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMagnitud3.ForeColor = System.Drawing.Color.Navy
        Me.LblMagnitud3.Location = New System.Drawing.Point(8, 101)
        Me.LblMagnitud3.Name = "LblMagnitud3"
        Me.LblMagnitud3.Size = New System.Drawing.Size(144, 24)
        Me.LblMagnitud3.TabIndex = 152
        Me.LblMagnitud3.Text = "Magnitud"
        Me.LblMagnitud3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblMagnitud3.Visible = False
        '
        'TBHist4
        '
        Me.TBHist4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBHist4.Location = New System.Drawing.Point(160, 135)
        Me.TBHist4.Name = "TBHist4"
        Me.TBHist4.ReadOnly = True
        Me.TBHist4.Size = New System.Drawing.Size(48, 21)
        Me.TBHist4.TabIndex = 153
        Me.TBHist4.Text = ""
        Me.TBHist4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TBHist4.Visible = False
        '
        'LblMagnitud4
        '
        Me.LblMagnitud4.BackColor = System.Drawing.Color.Transparent
        Me.LblMagnitud4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMagnitud4.ForeColor = System.Drawing.Color.Navy
        Me.LblMagnitud4.Location = New System.Drawing.Point(8, 135)
        Me.LblMagnitud4.Name = "LblMagnitud4"
        Me.LblMagnitud4.Size = New System.Drawing.Size(144, 24)
        Me.LblMagnitud4.TabIndex = 154
        Me.LblMagnitud4.Text = "Magnitud"
        Me.LblMagnitud4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblMagnitud4.Visible = False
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
        Me.LblTitol.TabIndex = 155
        Me.LblTitol.Text = "HISTÒRIC"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uCHist
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblTitol, Me.TBHist4, Me.LblMagnitud4, Me.TBHist3, Me.LblMagnitud3, Me.TBHist2, Me.LblMagnitud2, Me.BtnResetHistoric, Me.TBHist1, Me.LblMagnitud1})
        Me.Name = "uCHist"
        Me.Size = New System.Drawing.Size(216, 192)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnResetHistoric As System.Windows.Forms.Button
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblMagnitud4 As System.Windows.Forms.Label
    Friend WithEvents TBHist1 As System.Windows.Forms.TextBox
    Friend WithEvents TBHist2 As System.Windows.Forms.TextBox
    Friend WithEvents TBHist3 As System.Windows.Forms.TextBox
    Friend WithEvents LblMagnitud3 As System.Windows.Forms.Label
    Friend WithEvents TBHist4 As System.Windows.Forms.TextBox
    Friend WithEvents LblMagnitud2 As System.Windows.Forms.Label
    Friend WithEvents LblMagnitud1 As System.Windows.Forms.Label
End Class
