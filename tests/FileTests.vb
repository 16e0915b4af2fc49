Imports System.Reflection

Public Class FileTests
    Private Shared ReadOnly Property Plantilla() As String
        Get
            Return pathConfig.Replace("\", "/") & "SVA93A0vv230_Prg0.dgt"
        End Get
    End Property

    ' File/Open/SVA opens the file chosen in its dialog and shows its settings.
    <Fact>
    Public Sub OpenShowsTheFileChosen()
        Arrenca()
        Dim fitxer As String = IO.Path.Combine(IO.Path.GetTempPath(), "obert.dgt")
        IO.File.Copy(Plantilla, fitxer, True)
        Try
            Comença(Sub() fPrincipal.MnuObrirSVA.PerformClick())
            TriaFitxer(fPrincipal.OpenFileDialog, fitxer)
            Missatge(DialogResult.No)
            Dim f As SVA = Dialeg(Of SVA)()
            Espera(Function() fPrincipal.ArbreDevices.GetNodeCount(False) = 1)
            Assert.Equal("01:obert", Fes(Function() fPrincipal.ArbreDevices.Nodes(0).Text))
            Assert.Equal("SVA93A000230", Fes(Function() f.LblModel.Text))
            Assert.Equal("253", Fes(Function() f.UCMTRL1.UCParam1.TBMaxDet.Text))
        Finally
            TancaTot()
            IO.File.Delete(fitxer)
        End Try
    End Sub

    ' Save as (ToolBarDev 2) writes the form's settings to the file chosen, as the template holds them.
    <Fact>
    Public Sub SaveAsWritesTheSettings()
        Arrenca()
        Dim fitxer As String = IO.Path.Combine(IO.Path.GetTempPath(), "desat.dgt")
        IO.File.Delete(fitxer)
        NouSva()
        Try
            Clica(fPrincipal.ToolBarDev, fPrincipal.TBSaveFileAs)
            TriaFitxer(fPrincipal.SaveFileDialog, fitxer)
            Missatge(DialogResult.No)
            Assert.Equal(IO.File.ReadAllLines(Plantilla), IO.File.ReadAllLines(fitxer))
        Finally
            TancaTot()
            IO.File.Delete(fitxer)
        End Try
    End Sub

    ' With two devices open, choosing the first in the tree brings its window forward, and
    ' ToolBarDev 4 closes it.
    <Fact>
    Public Sub TreeSwitchesAndToolbarCloses()
        Arrenca()
        Dim primer As SVA = NouSva()
        Dim segon As SVA = NouSva()
        Try
            Assert.True(Fes(Function() fPrincipal.ActiveMdiChild Is segon))
            Dim clic As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            Fes(Sub()
                    fPrincipal.ArbreDevices.SelectedNode = fPrincipal.ArbreDevices.Nodes(0)
                    clic.Invoke(fPrincipal.ArbreDevices, New Object() {EventArgs.Empty})
                End Sub)
            Espera(Function() fPrincipal.ActiveMdiChild Is primer)
            Clica(fPrincipal.ToolBarDev, fPrincipal.TBClose)
            Missatge(DialogResult.No)
            Espera(Function() primer.IsDisposed)
            Assert.Equal(1, Fes(Function() fPrincipal.ArbreDevices.GetNodeCount(False)))
            Assert.False(segon.IsDisposed)
        Finally
            TancaTot()
        End Try
    End Sub
End Class
