<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStR
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CMBStR As System.Windows.Forms.ComboBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CMBStR = New System.Windows.Forms.ComboBox
        Me.LblStR = New System.Windows.Forms.Label
        Me.LblAlR = New System.Windows.Forms.Label
        Me.CMBAlR = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CMBStR
        '
        Me.CMBStR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBStR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBStR.ItemHeight = 13
        Me.CMBStR.Location = New System.Drawing.Point(144, 0)
        Me.CMBStR.Name = "CMBStR"
        Me.CMBStR.Size = New System.Drawing.Size(96, 21)
        Me.CMBStR.TabIndex = 1
        '
        'LblStR
        '
        Me.LblStR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStR.Name = "LblStR"
        Me.LblStR.Size = New System.Drawing.Size(144, 23)
        Me.LblStR.TabIndex = 19
        Me.LblStR.Text = "Contacto del relé"
        '
        'LblAlR
        '
        Me.LblAlR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAlR.Location = New System.Drawing.Point(0, 21)
        Me.LblAlR.Name = "LblAlR"
        Me.LblAlR.Size = New System.Drawing.Size(144, 23)
        Me.LblAlR.TabIndex = 21
        Me.LblAlR.Text = "Relé en alarma"
        '
        'CMBAlR
        '
        Me.CMBAlR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBAlR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBAlR.ItemHeight = 13
        Me.CMBAlR.Location = New System.Drawing.Point(144, 24)
        Me.CMBAlR.Name = "CMBAlR"
        Me.CMBAlR.Size = New System.Drawing.Size(96, 21)
        Me.CMBAlR.TabIndex = 2
        '
        'ucStR
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblAlR, Me.CMBAlR, Me.LblStR, Me.CMBStR})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucStR"
        Me.Size = New System.Drawing.Size(240, 42)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblStR As System.Windows.Forms.Label
    Friend WithEvents LblAlR As System.Windows.Forms.Label
    Friend WithEvents CMBAlR As System.Windows.Forms.ComboBox

End Class
