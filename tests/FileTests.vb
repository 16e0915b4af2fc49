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

    ' With a device found and a new one open, choosing each in the tree shows its window, and
    ' ToolBarDev 4 closes the one shown, leaving the other's version.
    <Fact>
    Public Sub TreeSwitchesAndToolbarCloses()
        Arrenca()
        Dim bus As Process = Nothing
        Dim primer As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
        Dim versio As String = Fes(Function() versioDevice(0))
        Dim segon As SVA = NouSva()
        Try
            Dim clic As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim finestres() As SVA = {primer, segon}
            For node As Integer = 0 To 1
                Dim f As SVA = finestres(node)
                Fes(Sub()
                        fPrincipal.ArbreDevices.SelectedNode = fPrincipal.ArbreDevices.Nodes(node)
                        clic.Invoke(fPrincipal.ArbreDevices, New Object() {EventArgs.Empty})
                    End Sub)
                Espera(Function() fPrincipal.ActiveMdiChild Is f AndAlso f.WindowState = FormWindowState.Maximized AndAlso fPrincipal.Text.EndsWith("[" & f.Text & "]"))
            Next
            Clica(fPrincipal.ToolBarDev, fPrincipal.TBClose)
            Missatge(DialogResult.No)
            Espera(Function() segon.IsDisposed)
            Assert.Equal(1, Fes(Function() fPrincipal.ArbreDevices.GetNodeCount(False)))
            Assert.Equal(versio, Fes(Function() versioDevice(0)))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' Close on a changed window, Yes to saving, then Cancel in the save dialog: the window and its
    ' node stay, and closing every window says so.
    <Fact>
    Public Sub CloseKeepsAWindowWhoseSaveIsCancelled()
        Arrenca()
        Dim bus As Process = Nothing
        Dim f As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
        Try
            Fes(Sub() fSalvat(0) = False)
            Clica(fPrincipal.ToolBarDev, fPrincipal.TBClose)
            Missatge(DialogResult.Yes)
            Dim cancel As Button = CType(GetType(FileDialog).GetField("cancelButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fPrincipal.SaveFileDialog), Button)
            Espera(Function() cancel.Visible)
            Fes(Sub() cancel.PerformClick())
            ' The close goes on once the dialog has gone, before the next call the program takes.
            Espera(Function() Not cancel.Visible)
            Fes(Sub() Application.DoEvents())
            Assert.False(Fes(Function() f.IsDisposed))
            Assert.Equal(1, Fes(Function() fPrincipal.ArbreDevices.GetNodeCount(False)))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' Load on the device toolbar with a file for a later firmware than the relay's, which is past
    ' the family's limit: the form takes the file.
    <Fact>
    Public Sub LoadTakesAFileForALaterFirmware()
        Arrenca()
        Dim fitxer As String = IO.Path.Combine(IO.Path.GetTempPath(), "posterior.dgt")
        Dim linies() As String = IO.File.ReadAllLines(Plantilla)
        linies(1) = "0080000000"
        IO.File.WriteAllLines(fitxer, linies)
        Dim bus As Process = Nothing
        Dim f As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
        Try
            Fes(Sub() fSalvat(0) = True)
            Clica(fPrincipal.ToolBarDev, fPrincipal.ToolBarDev.Buttons(0))
            TriaFitxer(fPrincipal.OpenFileDialog, fitxer)
            Missatge(DialogResult.No)
            Espera(Function() f.FileName.EndsWith("posterior.dgt"))
        Finally
            TancaTot()
            bus.Kill()
            IO.File.Delete(fitxer)
        End Try
    End Sub
End Class
