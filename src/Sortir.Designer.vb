Partial Class Sortir
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    Friend WithEvents botAceptar As System.Windows.Forms.Button
    Friend WithEvents botCancelar As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblSortida As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.botAceptar = New System.Windows.Forms.Button
        Me.botCancelar = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LblSortida = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'botAceptar
        '
        Me.botAceptar.Location = New System.Drawing.Point(72, 72)
        Me.botAceptar.Name = "botAceptar"
        Me.botAceptar.Size = New System.Drawing.Size(88, 28)
        Me.botAceptar.TabIndex = 0
        Me.botAceptar.Text = "Aceptar"
        '
        'botCancelar
        '
        Me.botCancelar.Location = New System.Drawing.Point(176, 72)
        Me.botCancelar.Name = "botCancelar"
        Me.botCancelar.Size = New System.Drawing.Size(88, 28)
        Me.botCancelar.TabIndex = 1
        Me.botCancelar.Text = "Cancelar"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'LblSortida
        '
        Me.LblSortida.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSortida.Location = New System.Drawing.Point(72, 16)
        Me.LblSortida.Name = "LblSortida"
        Me.LblSortida.Size = New System.Drawing.Size(240, 40)
        Me.LblSortida.TabIndex = 3
        Me.LblSortida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sortir
        '
        Me.AcceptButton = Me.botAceptar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.botCancelar
        Me.ClientSize = New System.Drawing.Size(328, 116)
        Me.Controls.Add(Me.LblSortida)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.botCancelar)
        Me.Controls.Add(Me.botAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sortir"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fenviRio"
        Me.ResumeLayout(False)

    End Sub
End Class
