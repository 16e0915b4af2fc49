Public Class SerialLineTests
    Private Const MODEL_RELE As String = "SVA93A000230"

    <Fact>
    Public Sub SearchFindsTheRelay()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
            Assert.Equal(MODEL_RELE, Fes(Function() f.LblModel.Text))
            Assert.Equal("01:" & MODEL_RELE, Fes(Function() fPrincipal.ArbreDevices.Nodes(0).Text))
            TancaTot()
        Finally
            bus.Kill()
        End Try
    End Sub

    ' RS-485 with four devices: each relay found opens in its own slot, under its own node, and
    ' the relay after two empty addresses is still asked for.
    <Fact>
    Public Sub SearchOnRs485FillsEachSlot()
        Arrenca()
        Dim bus As Process = Linia(Rele(0, "SVA93A0vv230_Prg0.dgt", 8) & " " & Rele(3, "SAC93A0vvV10_Prg0.dgt", 10))
        Dim mode As String = vMFuncionament
        Try
            Fes(Sub()
                    vMFuncionament = "MF_RS485"
                    vNDispositius = "4"
                End Sub)
            Comença(Sub() fPrincipal.cercarAparells())
            Dialeg(Of SAC)()
            Espera(Function() Not withinProgressBarProces AndAlso Not fPrincipal.TmrTreeView.Enabled)
            Assert.Equal({"01:" & MODEL_RELE, "04:SAC93A000V10"}, Fes(Function() fPrincipal.ArbreDevices.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()))
            Assert.Equal({MODEL_RELE, "SAC93A000V10"}, Fes(Function() New String() {fSVA(0).LblModel.Text, fSAC(3).LblModel.Text}))
        Finally
            TancaTot()
            bus.Kill()
            Fes(Sub()
                    vMFuncionament = mode
                    vNDispositius = "1"
                End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub SearchFindsNoRelay()
        Arrenca()
        ' Port 1 found, then the stand-in stops: the port stays, with nothing answering on it.
        Dim bus As Process = Linia("")
        bus.Kill()
        bus.WaitForExit()
        Comença(Sub() fPrincipal.cercarAparells())
        Assert.Equal(msg(101), Missatge())
        Assert.Equal(0, Fes(Function() fPrincipal.MdiChildren.Length))
    End Sub

    <Fact>
    Public Sub SentSettingsComeBack()
        Arrenca()
        Dim bus As Process = Linia(Rele(30, "SVA93A0vv230_Prg0.dgt", 8))
        Try
            Fes(Sub()
                    NodeActiu = 30
                    Model(30) = MODEL_RELE
                End Sub)
            Assert.Equal(COMM_SUCCESS, Fes(Function() RecuperaDades(False)))
            Dim enviats() As Integer = Fes(Function()
                                               Valors(80) = (Valors(80) + 7) Mod 256
                                               Return Valors.Skip(1).Take(89).ToArray()
                                           End Function)
            Assert.Equal(COMM_SUCCESS, Fes(Function() CInt(EnviaDades(3000, 91))))
            Fes(Sub() ReDim Valors(0))
            Assert.Equal(COMM_SUCCESS, Fes(Function() RecuperaDades(False)))
            Assert.Equal(enviats, Fes(Function() Valors.Skip(1).Take(89).ToArray()))
        Finally
            bus.Kill()
            Fes(Sub() NodeActiu = 0)
        End Try
    End Sub

    <Fact>
    Public Sub BadChecksumFromTheRelay()
        Arrenca()
        Dim bus As Process = Linia("-badchecksum " & Rele(30, "SVA93A0vv230_Prg0.dgt", 8))
        Try
            Fes(Sub()
                    NodeActiu = 30
                    Model(30) = MODEL_RELE
                End Sub)
            Assert.Equal(COMM_CHECKSUM, Fes(Function() RecuperaDades(False)))
        Finally
            bus.Kill()
            Fes(Sub()
                    NodeActiu = 0
                    intents = 0
                End Sub)
        End Try
    End Sub
End Class
