Public Class DisplayTests
    ' Mono's own flag of whether a control is shown, apart from its parents.
    Private Shared ReadOnly visible As Reflection.FieldInfo = GetType(Control).GetField("is_visible", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ' Opens the stand-in relay's SVA form on its Log tab, once the reading the tab takes is done.
    Private Shared Function LogSva(ByRef bus As Process) As SVA
        Dim f As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
        Fes(Sub() f.TabControl.SelectedTab = f.TPLog)
        Espera(Function() fPrincipal.ArbreDevices.Enabled)
        Return f
    End Function

    <Fact>
    Public Sub PollingStartsAndStopsWithItsButton()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SVA = LogSva(bus)
            Dim primera As String = Fes(Function() f.UCDisplay.TBVal01.Text)
            Assert.True(Fes(Function()
                                f.UCDisplay.BtnPooling.PerformClick()
                                Return modePooling AndAlso fPrincipal.TmrPool.Enabled AndAlso f.UCDisplay.BtnPooling.ImageIndex = 1
                            End Function))
            Espera(Function() f.UCDisplay.TBVal01.Text <> primera AndAlso f.TPLog.Text.Contains(">"))
            Assert.True(Fes(Function()
                                f.UCDisplay.BtnPooling.PerformClick()
                                Return Not modePooling AndAlso f.UCDisplay.BtnPooling.ImageIndex = 0
                            End Function))
            Espera(Function() fPrincipal.ArbreDevices.Enabled AndAlso Not f.TPLog.Text.Contains(">"))
            Assert.False(Fes(Function() fPrincipal.TmrPool.Enabled))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub LogNeedsATickedReading()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SVA = LogSva(bus)
            Fes(Sub()
                    f.UCDisplay.CBAdd2LogVal01.Checked = True
                    f.UCLog.BtnStart.PerformClick()
                    f.UCLog.BtnPause.PerformClick()
                    f.UCDisplay.CBAdd2LogVal01.Checked = False
                End Sub)
            Assert.Contains("[" & Fes(Function() f.UCDisplay.LblMag01.Text) & "]:" & Fes(Function() f.UCDisplay.TBVal01.Text), Fes(Function() CStr(f.UCLog.LBLog.Items(1))))
            Comença(Sub() f.UCLog.BtnPause.PerformClick())
            Assert.Equal(msg(157), Missatge())
            Fes(Sub()
                    f.UCLog.BtnStop.PerformClick()
                    f.UCLog.saved = True
                End Sub)
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' After New, SVA's readings tab shows its three readings only, each named with its unit.
    <Fact>
    Public Sub ReadingsNamedAfterNew()
        Arrenca()
        Dim f As SVA = NouSva()
        Try
            Dim d As uCDisplay = f.UCDisplay
            Assert.Equal({msg(74), txt(60), msg(76), txt(49), msg(77), txt(67)}, Fes(Function() New String() {d.LblMag01.Text, d.LblUnit01.Text, d.LblMag02.Text, d.LblUnit02.Text, d.LblMag03.Text, d.LblUnit03.Text}))
            Assert.Equal({True, True, True, False}, Fes(Function() New Control() {d.PnlVal01, d.PnlVal02, d.PnlVal03, d.PnlVal04}.Select(Function(p) CBool(visible.GetValue(p))).ToArray()))
        Finally
            TancaTot()
        End Try
    End Sub

    ' The device toolbar's Inspector button shows the readings page in place of the page shown.
    <Fact>
    Public Sub InspectorButtonShowsTheReadings()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SVA = BuscaRele(Of SVA)("SVA93A0vv230_Prg0.dgt", 8, bus)
            Dim abans As TabPage = Fes(Function() f.TabControl.SelectedTab)
            Clica(fPrincipal.ToolBarDev, fPrincipal.TBLog)
            Espera(Function() f.TabControl.SelectedTab Is f.TPLog AndAlso fPrincipal.ArbreDevices.Enabled)
            Assert.Equal({True, False}, Fes(Function() New TabPage() {f.TPLog, abans}.Select(Function(p) CBool(visible.GetValue(p))).ToArray()))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' SAJ's first row, the value in the chosen mode, is on the scale of its limit boxes.
    <Fact>
    Public Sub SajFirstRowOnTheLimitScale()
        Arrenca()
        Dim bus As Process = Nothing
        Try
            Dim f As SAJ = BuscaRele(Of SAJ)("SAJ93A0vvA02_Prg0.dgt", 6, bus)
            Fes(Sub()
                    f.UCDisplay.TBVal01.Text = ""
                    f.TabControl.SelectedTab = f.TPLog
                End Sub)
            Espera(Function() f.UCDisplay.TBVal01.Text <> "" AndAlso fPrincipal.ArbreDevices.Enabled)
            Assert.Equal(Fes(Function() CStr(AdaptaValorsVisualitzacio(AgrupaHexValues(ValorsLog(3), ValorsLog(4)), f.cteIng, 16384.0, f.nDecCI))), Fes(Function() f.UCDisplay.TBVal01.Text))
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub

    ' A log saved to a file whose folder is then gone: the next Save says so and leaves the log unsaved.
    <Fact>
    Public Sub LogSaveToAGoneFolderIsReported()
        Arrenca()
        Dim bus As Process = Nothing
        Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "registre")
        IO.Directory.CreateDirectory(carpeta)
        Try
            Dim f As SVA = LogSva(bus)
            Fes(Sub()
                    f.UCDisplay.BtnPooling.PerformClick()
                    f.UCDisplay.CBAdd2LogVal01.Checked = True
                    f.UCLog.BtnStart.PerformClick()
                    f.UCLog.BtnStop.PerformClick()
                End Sub)
            Comença(Sub() f.UCLog.BtnSave.PerformClick())
            TriaFitxer(f.UCLog.SaveFileDialog, IO.Path.Combine(carpeta, "registre.txt"))
            Missatge(DialogResult.No)
            Espera(Function() f.UCLog.saved)
            IO.Directory.Delete(carpeta, True)
            Fes(Sub()
                    f.UCLog.BtnStart.PerformClick()
                    f.UCLog.BtnStop.PerformClick()
                End Sub)
            Comença(Sub() f.UCLog.BtnSave.PerformClick())
            Assert.Contains("registre.txt", Missatge())
            Assert.False(Fes(Function() f.UCLog.saved))
            Fes(Sub()
                    f.UCDisplay.BtnPooling.PerformClick()
                    f.UCLog.saved = True
                End Sub)
            Espera(Function() fPrincipal.ArbreDevices.Enabled)
        Finally
            TancaTot()
            bus.Kill()
        End Try
    End Sub
End Class
