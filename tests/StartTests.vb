Public Class StartTests
    <Fact>
    Public Sub FirstStartWithNoPortFallsOffline()
        Arrenca()
        Assert.Equal(2, PestanyaInicial)
        Assert.Equal(msg(127), MissatgeInici)
    End Sub

    <Fact>
    Public Sub StartFindsTheAnsweringPort()
        Arrenca()
        Dim bus As Process = Linia("")
        Try
            ' The start steps again, as Main leaves them with a settings file in programming mode.
            Fes(Sub()
                    vMFuncionament = "MF_PROGRAMACIO"
                    PortCom = "1"
                    alarmOffline = False
                    AnyCommAvailable = False
                    Array.Clear(availableComm, 0, availableComm.Length)
                    configFileExists = True
                    procesInici = 0
                    fPrincipal.TimerInici.Start()
                End Sub)
            Espera(Function() procesInici >= 2)
            Assert.True(Fes(Function() availableComm(1)))
            Assert.False(Fes(Function() availableComm(2)))
            Assert.Equal("MF_PROGRAMACIO", vMFuncionament)
            Assert.True(Fes(Function() fPrincipal.ToolBarGen.Buttons(2).Enabled And fPrincipal.mnuFitxer.Enabled))
            Assert.False(alarmOffline)
        Finally
            bus.Kill()
        End Try
    End Sub
End Class
