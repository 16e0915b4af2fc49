<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNewOpen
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblPrg12 As System.Windows.Forms.Label
    Friend WithEvents LblPrg0 As System.Windows.Forms.Label
    Friend WithEvents BtnPdf As System.Windows.Forms.Button
    Friend WithEvents PnlProg0 As System.Windows.Forms.Panel
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents PnlProg12 As System.Windows.Forms.Panel
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents CBGama As System.Windows.Forms.ComboBox
    Friend WithEvents LblGama As System.Windows.Forms.Label
    Friend WithEvents BtnN420 As System.Windows.Forms.Button
    Friend WithEvents BtnN232 As System.Windows.Forms.Button
    Friend WithEvents BtnNStd As System.Windows.Forms.Button
    Friend WithEvents BtnN485 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg0 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg1 As System.Windows.Forms.Button
    Friend WithEvents BtnPrg2 As System.Windows.Forms.Button
    Friend WithEvents BtnCarregar As System.Windows.Forms.Button
    Friend WithEvents imatges As System.Windows.Forms.ImageList
    Friend WithEvents BtnNou As System.Windows.Forms.Button
End Class
