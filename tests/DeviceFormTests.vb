Public Class DeviceFormTests
    ' Receives the relay's settings again through the form's menu and gives the relay's state after it.
    Private Shared Function Rep(Of T As Form)(ByVal plantilla As String, ByVal longLog As Integer, ByVal menu As Func(Of T, MenuItem)) As Integer
        Dim bus As Process = Nothing
        Try
            Dim f As T = BuscaRele(Of T)(plantilla, longLog, bus)
            Fes(Sub() fSalvat(0) = True)
            Comença(Sub() menu(f).PerformClick())
            Espera(Function() fPresent(0) <> EN_LINEA)
            Return Fes(Function() CInt(fPresent(0)))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Function

    <Fact>
    Public Sub SvhAndSvpReceiveLikeSva()
        Arrenca()
        Assert.Equal(EN_LINEA_COMM_RELOADED, Rep(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, Function(f) f.MnuRecuperarAparell))
        Assert.Equal(CInt(estats.smOffLine), Rep(Of SVH)("SVH93A0vv500_Prg0.dgt", 8, Function(f) f.MnuRecuperarAparell))
        Assert.Equal(CInt(General.enumEstatD.fitxerNouDispositiu), Rep(Of SVP)("SVP93A0vv400_Prg0.dgt", 21, Function(f) f.MnuRecuperarAparell))
    End Sub

    <Fact>
    Public Sub SacRefusesAnOffsetOutOfRange()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SAC = BuscaRele(Of SAC)("SAC93A0vvV10_Prg0.dgt", 10, bus)
            Fes(Sub()
                    f.MnuModData.PerformClick()
                    f.UCInfoGral.TBInf2.Text = "10000"
                End Sub)
            Comença(Sub() f.MnuAplicaCanvis.PerformClick())
            Dim errors As ShowErrorsEdicio = Dialeg(Of ShowErrorsEdicio)()
            Fes(Sub() errors.Close())
            Assert.Equal(Drawing.Color.Red, Fes(Function() f.UCInfoGral.TBInf2.BackColor))
            Assert.True(Fes(Function() f.MnuAplicaCanvis.Enabled))
            Fes(Sub() f.MnuCancelaCanvis.PerformClick())
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' Edit, a value typed in the box and Tab, OK on the device toolbar: gives the error list shown, checks
    ' that edit mode stays, then Cancel, and gives the box.
    Private Shared Function Refusa(ByVal caixa As TextBox, ByVal valor As String, ByRef errors As String) As String
        Clica(fPrincipal.ToolBarDev, fPrincipal.TBEdit)
        Espera(Function() fPrincipal.TBEd_OK.Enabled)
        Fes(Sub()
                caixa.Focus()
                caixa.Text = valor
                caixa.Parent.SelectNextControl(caixa, True, True, True, True)
            End Sub)
        Clica(fPrincipal.ToolBarDev, fPrincipal.TBEd_OK)
        Dim dlg As ShowErrorsEdicio = Dialeg(Of ShowErrorsEdicio)()
        Espera(Function() dlg.TBErrorsEdicio.Text <> "")
        errors = Fes(Function() dlg.TBErrorsEdicio.Text)
        Fes(Sub() dlg.Close())
        Assert.True(Fes(Function() fPrincipal.TBEd_OK.Enabled))
        Clica(fPrincipal.ToolBarDev, fPrincipal.TBEd_Cancel)
        Espera(Function() Not fPrincipal.TBEd_OK.Enabled)
        Return Fes(Function() caixa.Text)
    End Function

    <Fact>
    Public Sub EmptiedBoxIsRefused()
        Arrenca()
        Dim f As SVA = NouSva()
        Try
            Dim abans As String = Fes(Function() f.UCMTRL1.UCParam1.TBMaxRep.Text)
            Dim errors As String = Nothing
            Assert.Equal(abans, Refusa(f.UCMTRL1.UCParam1.TBMaxRep, "", errors))
            Assert.Contains(msg(113), errors)
            Assert.True(Fes(Function() fPrincipal.Visible))
        Finally
            TancaTot()
        End Try
    End Sub

    ' A relay time emptied, refused and cancelled: the range stays, and the box shows the stored
    ' time again.
    <Fact>
    Public Sub CancelledTimeComesBack()
        Arrenca()
        Dim f As SVA = NouSva()
        Try
            Dim abans As String = Fes(Function() f.UCTRL1.TBTDet.Text)
            Assert.Equal(abans, Refusa(f.UCTRL1.TBTDet, "", Nothing))
        Finally
            TancaTot()
        End Try
    End Sub

    <Fact>
    Public Sub SajRefusesAnEmptiedMinimum()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SAJ = BuscaRele(Of SAJ)("SAJ93A0vvA02_Prg0.dgt", 6, bus)
            Dim abans As String = Fes(Function() f.UCInfoGral.TBInf3.Text)
            Dim errors As String = Nothing
            Assert.Equal(abans, Refusa(f.UCInfoGral.TBInf3, "", errors))
            Assert.Contains(msg(113), errors)
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ShgRefusesAValueAboveItsMaximum()
        Arrenca()
        Dim f As SHG = Nou(Of SHG)(Sub() Clica(fPrincipal.ToolBarGen, fPrincipal.TBBSHG), Function() fSHG)
        Try
            Dim abans As String = Fes(Function() f.UCMTRL1.UCParam1.TBMaxRep.Text)
            Assert.Equal(abans, Refusa(f.UCMTRL1.UCParam1.TBMaxRep, "50,00", Nothing))
        Finally
            TancaTot()
        End Try
    End Sub

    ' A relay whose address can be set, opened from a file: an address past 31 is refused on OK.
    <Fact>
    Public Sub NodeOutOfRangeIsRefused()
        Arrenca()
        Dim fitxer As String = IO.Path.Combine(IO.Path.GetTempPath(), "adreca.dgt")
        IO.File.WriteAllText(fitxer, IO.File.ReadAllText(pathConfig.Replace("\", "/") & "SVA93A0vv230_Prg0.dgt").Replace("SVA93A000230", "SVA93A800230"))
        Try
            Comença(Sub() fPrincipal.MnuObrirSVA.PerformClick())
            TriaFitxer(fPrincipal.OpenFileDialog, fitxer)
            Missatge(DialogResult.No)
            Dim f As SVA = Dialeg(Of SVA)()
            Dim abans As String = Fes(Function() f.UCInfoGral.txtNode.Text)
            Dim errors As String = Nothing
            Assert.Equal(abans, Refusa(f.UCInfoGral.txtNode, "40", errors))
            Assert.Contains("40" & msg(112), errors)
        Finally
            TancaTot()
            IO.File.Delete(fitxer)
        End Try
    End Sub

    ' SAC's offset typed without a sign is saved as the same offset typed with "+".
    <Fact>
    Public Sub SacSavesAnOffsetTypedWithoutSign()
        Arrenca()
        Dim bus As Process = Nothing
        Dim fitxers() As String = {IO.Path.Combine(IO.Path.GetTempPath(), "amb.dgt"), IO.Path.Combine(IO.Path.GetTempPath(), "sense.dgt")}
        Try
            Dim f As SAC = BuscaRele(Of SAC)("SAC93A0vvV10_Prg0.dgt", 10, bus)
            For i As Integer = 0 To 1
                Dim offset As String = {"+5,00", "5,00"}(i)
                Fes(Sub()
                        f.MnuModData.PerformClick()
                        f.UCInfoGral.TBInf2.Text = offset
                        f.MnuAplicaCanvis.PerformClick()
                    End Sub)
                Clica(fPrincipal.ToolBarDev, fPrincipal.TBSaveFileAs)
                TriaFitxer(fPrincipal.SaveFileDialog, fitxers(i))
                Missatge(DialogResult.No)
                Espera(Function() IO.File.Exists(fitxers(i)))
            Next
            Assert.Equal(IO.File.ReadAllLines(fitxers(0)), IO.File.ReadAllLines(fitxers(1)))
        Finally
            TancaTot()
            bus.Kill()
            For Each fitxer As String In fitxers
                IO.File.Delete(fitxer)
            Next
        End Try
    End Sub
End Class
