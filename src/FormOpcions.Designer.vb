<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpcions
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl As System.Windows.Forms.TabControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabPageIdioma As System.Windows.Forms.TabPage
    Friend WithEvents TabPagePorts As System.Windows.Forms.TabPage
    Friend WithEvents PB_POpc_Idioma As System.Windows.Forms.PictureBox
    Friend WithEvents imatges As System.Windows.Forms.ImageList
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LblPortComm As System.Windows.Forms.Label
    Friend WithEvents RBEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents RBEspanol As System.Windows.Forms.RadioButton
    Friend WithEvents PB_POpc_CComm As System.Windows.Forms.PictureBox
    Friend WithEvents RBCatala As System.Windows.Forms.RadioButton
    Friend WithEvents RBMFProgramacio As System.Windows.Forms.RadioButton
    Friend WithEvents PB_POpc_online As System.Windows.Forms.PictureBox
    Friend WithEvents RBMFRS485 As System.Windows.Forms.RadioButton
    Friend WithEvents txtBNDispositius As System.Windows.Forms.TextBox
    Friend WithEvents LblNDispositius As System.Windows.Forms.Label
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents PB_POpc_Offline As System.Windows.Forms.PictureBox
    Friend WithEvents CBOnline As System.Windows.Forms.CheckBox
    Friend WithEvents CBOffline As System.Windows.Forms.CheckBox
    Friend WithEvents cbComm As System.Windows.Forms.ComboBox
    Friend WithEvents PanelMF As System.Windows.Forms.Panel
    Friend WithEvents TabPageModeFuncionament As System.Windows.Forms.TabPage
End Class
