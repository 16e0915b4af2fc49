Public Class TemplateTests
    ' File/New/SVA: New, Standard, the range the dialog preselects, Program 0 opens config\SVA93A0vv230_Prg0.dgt.
    <Fact>
    Public Sub NewFromTemplate()
        Arrenca()
        Dim f As SVA = NouSva()
        Assert.Equal("SVA93A000230", Fes(Function() Model(NodeActiu)))
        Assert.EndsWith("SVA93A0vv230_Prg0.dgt", Fes(Function() f.FileName))
        Assert.Equal("253", Fes(Function() f.UCMTRL1.UCParam1.TBMaxDet.Text))
        Assert.True(Fes(Function() f.VerificaNewDades()))
        Comença(Sub() f.Close())
        Missatge(DialogResult.No)
        Espera(Function() f.IsDisposed)
    End Sub

    ' RS-485 has no template: the program says the reference is not available and opens nothing.
    <Fact>
    Public Sub NewWithNoTemplate()
        Arrenca()
        Dim oberts As Integer = Fes(Function() fPrincipal.MdiChildren.Length)
        Comença(Sub() General.NouDispositiu(0, 7))
        Dim dlg As FormNewOpen = Dialeg(Of FormNewOpen)()
        Fes(Sub() dlg.BtnN485.PerformClick())
        Fes(Sub() dlg.BtnOK.PerformClick())
        Fes(Sub() dlg.BtnPrg0.PerformClick())
        Assert.Equal(msg(130) & msg(104), Missatge())
        Assert.Equal(oberts, Fes(Function() fPrincipal.MdiChildren.Length))
    End Sub
End Class
