<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCLog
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

    Friend WithEvents iListuCLog As System.Windows.Forms.ImageList
    Friend WithEvents LBLog As System.Windows.Forms.ListBox
    Friend WithEvents nUpDownTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownTimeUnit As System.Windows.Forms.DomainUpDown
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTipuCLog As System.Windows.Forms.ToolTip
    Friend WithEvents LblIntervalo As System.Windows.Forms.Label
    Friend WithEvents TmrLog As System.Windows.Forms.Timer
    Friend WithEvents LblGTemps As System.Windows.Forms.Label
    Friend WithEvents BtnPause As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents TmrBlPaused As System.Windows.Forms.Timer
    Friend WithEvents BtnSaveAs As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

End Class
