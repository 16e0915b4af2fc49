Public Class StartTests
    <Fact>
    Public Sub StartWithNoPortFallsOffline()
        Arrenca()
        Assert.Equal(2, PestanyaInicial)
        Assert.Equal(msg(127), MissatgesInici(0))
        Assert.Equal("MF_OFFLINE", vMFuncionament)
        Assert.False(Fes(Function() fPrincipal.ToolBarGen.Buttons(2).Enabled))
        Assert.True(Fes(Function() fPrincipal.mnuFitxer.Enabled))
    End Sub
End Class
