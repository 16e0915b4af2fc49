<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCInterf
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
        Me.CMBRefresc = New System.Windows.Forms.ComboBox
        Me.LblPantalla = New System.Windows.Forms.Label
        Me.LblRefresc = New System.Windows.Forms.Label
        Me.CMBPantalla = New System.Windows.Forms.ComboBox
        Me.LblBloqueig = New System.Windows.Forms.Label
        Me.LblIdioma = New System.Windows.Forms.Label
        Me.CMBBloqueig = New System.Windows.Forms.ComboBox
        Me.LblTitol = New System.Windows.Forms.Label
        Me.CMBIdioma = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CMBRefresc
        '
        Me.CMBRefresc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBRefresc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBRefresc.Location = New System.Drawing.Point(88, 112)
        Me.CMBRefresc.Name = "CMBRefresc"
        Me.CMBRefresc.Size = New System.Drawing.Size(120, 21)
        Me.CMBRefresc.TabIndex = 116
        '
        'LblPantalla
        '
        Me.LblPantalla.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPantalla.Location = New System.Drawing.Point(8, 147)
        Me.LblPantalla.Name = "LblPantalla"
        Me.LblPantalla.Size = New System.Drawing.Size(72, 31)
        Me.LblPantalla.TabIndex = 121
        Me.LblPantalla.Text = "Veure Pantalla"
        Me.LblPantalla.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblRefresc
        '
        Me.LblRefresc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRefresc.Location = New System.Drawing.Point(8, 107)
        Me.LblRefresc.Name = "LblRefresc"
        Me.LblRefresc.Size = New System.Drawing.Size(72, 31)
        Me.LblRefresc.TabIndex = 120
        Me.LblRefresc.Text = "Refresc Pantalla"
        Me.LblRefresc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMBPantalla
        '
        Me.CMBPantalla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBPantalla.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBPantalla.Location = New System.Drawing.Point(88, 152)
        Me.CMBPantalla.Name = "CMBPantalla"
        Me.CMBPantalla.Size = New System.Drawing.Size(120, 21)
        Me.CMBPantalla.TabIndex = 117
        '
        'LblBloqueig
        '
        Me.LblBloqueig.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBloqueig.Location = New System.Drawing.Point(8, 72)
        Me.LblBloqueig.Name = "LblBloqueig"
        Me.LblBloqueig.Size = New System.Drawing.Size(72, 23)
        Me.LblBloqueig.TabIndex = 119
        Me.LblBloqueig.Text = "Bloqueig"
        Me.LblBloqueig.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblIdioma
        '
        Me.LblIdioma.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIdioma.Location = New System.Drawing.Point(8, 32)
        Me.LblIdioma.Name = "LblIdioma"
        Me.LblIdioma.Size = New System.Drawing.Size(72, 23)
        Me.LblIdioma.TabIndex = 118
        Me.LblIdioma.Text = "Idioma"
        Me.LblIdioma.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMBBloqueig
        '
        Me.CMBBloqueig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBBloqueig.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBBloqueig.Location = New System.Drawing.Point(88, 72)
        Me.CMBBloqueig.Name = "CMBBloqueig"
        Me.CMBBloqueig.Size = New System.Drawing.Size(120, 21)
        Me.CMBBloqueig.TabIndex = 115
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
        Me.LblTitol.TabIndex = 149
        Me.LblTitol.Text = "INTERFACE"
        Me.LblTitol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CMBIdioma
        '
        Me.CMBIdioma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBIdioma.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBIdioma.Location = New System.Drawing.Point(88, 32)
        Me.CMBIdioma.Name = "CMBIdioma"
        Me.CMBIdioma.Size = New System.Drawing.Size(120, 21)
        Me.CMBIdioma.TabIndex = 114
        '
        'uCInterf
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CMBIdioma, Me.LblTitol, Me.CMBRefresc, Me.LblPantalla, Me.LblRefresc, Me.CMBPantalla, Me.LblBloqueig, Me.LblIdioma, Me.CMBBloqueig})
        Me.Name = "uCInterf"
        Me.Size = New System.Drawing.Size(216, 192)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblPantalla As System.Windows.Forms.Label
    Friend WithEvents CMBPantalla As System.Windows.Forms.ComboBox
    Friend WithEvents LblRefresc As System.Windows.Forms.Label
    Friend WithEvents LblBloqueig As System.Windows.Forms.Label
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    Friend WithEvents LblIdioma As System.Windows.Forms.Label
    Friend WithEvents CMBRefresc As System.Windows.Forms.ComboBox
    Friend WithEvents CMBIdioma As System.Windows.Forms.ComboBox
    Friend WithEvents CMBBloqueig As System.Windows.Forms.ComboBox

End Class
