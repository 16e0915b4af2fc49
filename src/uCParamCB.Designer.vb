<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCParamCB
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

    Friend WithEvents CBAct As System.Windows.Forms.CheckBox
    Friend WithEvents LblTitol As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CBAct = New System.Windows.Forms.CheckBox
        Me.LblTitol = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CBAct
        '
        Me.CBAct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CBAct.Location = New System.Drawing.Point(216, 0)
        Me.CBAct.Name = "CBAct"
        Me.CBAct.Size = New System.Drawing.Size(24, 24)
        Me.CBAct.TabIndex = 1
        '
        'LblTitol
        '
        Me.LblTitol.Name = "LblTitol"
        Me.LblTitol.Size = New System.Drawing.Size(216, 24)
        Me.LblTitol.TabIndex = 2
        '
        'uCParamCB
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblTitol, Me.CBAct})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uCParamCB"
        Me.Size = New System.Drawing.Size(240, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
