Public Class MainWindowTests
    <Fact>
    Public Sub FamilyButtonReachesNouDispositiu()
        Arrenca()
        ' A click on a toolbar button reaches the form through the toolbar's ButtonClick.
        Clica(fPrincipal.ToolBarGen, fPrincipal.TBBSAJ)
        Dim dlg As FormNewOpen = Dialeg(Of FormNewOpen)()
        Assert.Equal(19, Fes(Function() fPrincipal.ToolBarGen.Buttons.IndexOf(fPrincipal.TBBSAJ)))
        Assert.Equal("SAJ", Fes(Function() dlg.Text))
        Assert.Equal("SAJ", gamaTSeleccio)
        Fes(Sub() dlg.BtnCancelar.PerformClick())
        Espera(Function() Not dlg.Visible)
    End Sub
End Class
