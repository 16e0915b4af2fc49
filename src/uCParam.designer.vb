Partial Class uCParam
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TBMinRep = New System.Windows.Forms.TextBox()
        Me.TBMinDet = New System.Windows.Forms.TextBox()
        Me.TBMaxRep = New System.Windows.Forms.TextBox()
        Me.TBMaxDet = New System.Windows.Forms.TextBox()
        Me.CBMin = New System.Windows.Forms.CheckBox()
        Me.CBMax = New System.Windows.Forms.CheckBox()
        Me.LblTitol = New System.Windows.Forms.Label()
        Me.PMin = New System.Windows.Forms.Panel()
        Me.PMax = New System.Windows.Forms.Panel()
        Me.LblExtInf = New System.Windows.Forms.Label()
        Me.LblExtSup = New System.Windows.Forms.Label()
        Me.PMin.SuspendLayout()
        Me.PMax.SuspendLayout()
        Me.SuspendLayout()
        '
        'TBMinRep
        '
        Me.TBMinRep.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBMinRep.Location = New System.Drawing.Point(41, 16)
        Me.TBMinRep.Name = "TBMinRep"
        Me.TBMinRep.Size = New System.Drawing.Size(39, 21)
        Me.TBMinRep.TabIndex = 3
        Me.TBMinRep.Text = ""
        Me.TBMinRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBMinDet
        '
        Me.TBMinDet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBMinDet.Location = New System.Drawing.Point(1, 16)
        Me.TBMinDet.Name = "TBMinDet"
        Me.TBMinDet.Size = New System.Drawing.Size(39, 21)
        Me.TBMinDet.TabIndex = 2
        Me.TBMinDet.Text = ""
        Me.TBMinDet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBMaxRep
        '
        Me.TBMaxRep.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBMaxRep.Location = New System.Drawing.Point(1, 16)
        Me.TBMaxRep.Name = "TBMaxRep"
        Me.TBMaxRep.Size = New System.Drawing.Size(39, 21)
        Me.TBMaxRep.TabIndex = 6
        Me.TBMaxRep.Text = ""
        Me.TBMaxRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBMaxDet
        '
        Me.TBMaxDet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBMaxDet.Location = New System.Drawing.Point(41, 16)
        Me.TBMaxDet.Name = "TBMaxDet"
        Me.TBMaxDet.Size = New System.Drawing.Size(39, 21)
        Me.TBMaxDet.TabIndex = 5
        Me.TBMaxDet.Text = ""
        Me.TBMaxDet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CBMin
        '
        Me.CBMin.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CBMin.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CBMin.Name = "CBMin"
        Me.CBMin.Size = New System.Drawing.Size(80, 16)
        Me.CBMin.TabIndex = 1
        '
        'CBMax
        '
        Me.CBMax.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.CBMax.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CBMax.Name = "CBMax"
        Me.CBMax.Size = New System.Drawing.Size(80, 16)
        Me.CBMax.TabIndex = 4
        '
        'LblTitol
        '
        Me.LblTitol.BackColor = System.Drawing.SystemColors.Control
        Me.LblTitol.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(240, 16)
        Me.LblTitol.TabIndex = 31
        Me.LblTitol.Text = "Titol"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PMin
        '
        Me.PMin.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PMin.Controls.AddRange(New System.Windows.Forms.Control() {Me.CBMin, Me.TBMinDet, Me.TBMinRep})
        Me.PMin.Location = New System.Drawing.Point(40, 16)
        Me.PMin.Name = "PMin"
        Me.PMin.Size = New System.Drawing.Size(80, 40)
        Me.PMin.TabIndex = 32
        '
        'PMax
        '
        Me.PMax.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PMax.Controls.AddRange(New System.Windows.Forms.Control() {Me.TBMaxRep, Me.TBMaxDet, Me.CBMax})
        Me.PMax.Location = New System.Drawing.Point(120, 16)
        Me.PMax.Name = "PMax"
        Me.PMax.Size = New System.Drawing.Size(80, 40)
        Me.PMax.TabIndex = 33
        '
        'LblExtInf
        '
        Me.LblExtInf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtInf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExtInf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblExtInf.Location = New System.Drawing.Point(0, 32)
        Me.LblExtInf.Name = "LblExtInf"
        Me.LblExtInf.Size = New System.Drawing.Size(40, 21)
        Me.LblExtInf.TabIndex = 34
        Me.LblExtInf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblExtSup
        '
        Me.LblExtSup.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExtSup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExtSup.Location = New System.Drawing.Point(200, 32)
        Me.LblExtSup.Name = "LblExtSup"
        Me.LblExtSup.Size = New System.Drawing.Size(40, 21)
        Me.LblExtSup.TabIndex = 35
        Me.LblExtSup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uCParam
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblExtSup, Me.LblExtInf, Me.PMax, Me.PMin, Me.LblTitol})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uCParam"
        Me.Size = New System.Drawing.Size(240, 56)
        Me.PMin.ResumeLayout(False)
        Me.PMax.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TBMaxDet As System.Windows.Forms.TextBox
    Friend WithEvents TBMaxRep As System.Windows.Forms.TextBox
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents TBMinDet As System.Windows.Forms.TextBox
    Friend WithEvents PMin As System.Windows.Forms.Panel
    Friend WithEvents TBMinRep As System.Windows.Forms.TextBox
    Friend WithEvents CBMin As System.Windows.Forms.CheckBox
    Friend WithEvents PMax As System.Windows.Forms.Panel
    Friend WithEvents CBMax As System.Windows.Forms.CheckBox
    Friend WithEvents LblExtSup As System.Windows.Forms.Label
    Friend WithEvents LblExtInf As System.Windows.Forms.Label

End Class
