Partial Class AvisIncompatibilitat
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
    Friend WithEvents CBNoAnyMore As System.Windows.Forms.CheckBox
    Friend WithEvents LblAvis As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.botAceptar = New System.Windows.Forms.Button
        Me.CBNoAnyMore = New System.Windows.Forms.CheckBox
        Me.LblAvis = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'botAceptar
        '
        Me.botAceptar.Location = New System.Drawing.Point(120, 96)
        Me.botAceptar.Name = "botAceptar"
        Me.botAceptar.Size = New System.Drawing.Size(88, 28)
        Me.botAceptar.TabIndex = 0
        Me.botAceptar.Text = "Aceptar"
        '
        'CBNoAnyMore
        '
        Me.CBNoAnyMore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBNoAnyMore.Location = New System.Drawing.Point(16, 64)
        Me.CBNoAnyMore.Name = "CBNoAnyMore"
        Me.CBNoAnyMore.Size = New System.Drawing.Size(296, 20)
        Me.CBNoAnyMore.TabIndex = 1
        Me.CBNoAnyMore.Text = "No mostrar más este mensaje."
        '
        'LblAvis
        '
        Me.LblAvis.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAvis.Location = New System.Drawing.Point(16, 16)
        Me.LblAvis.Name = "LblAvis"
        Me.LblAvis.Size = New System.Drawing.Size(296, 40)
        Me.LblAvis.TabIndex = 2
        Me.LblAvis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AvisIncompatibilitat
        '
        Me.AcceptButton = Me.botAceptar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 140)
        Me.Controls.Add(Me.LblAvis)
        Me.Controls.Add(Me.CBNoAnyMore)
        Me.Controls.Add(Me.botAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AvisIncompatibilitat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fenviRio"
        Me.ResumeLayout(False)

    End Sub
End Class
