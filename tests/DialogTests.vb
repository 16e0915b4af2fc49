Public Class DialogTests
    <Fact>
    Public Sub OptionsRefuseDeviceCountThenSave()
        Arrenca()
        Comença(Sub() fPrincipal.MnuOpcions.PerformClick())
        Dim opc As FormOpcions = Dialeg(Of FormOpcions)()
        Fes(Sub()
                opc.RBEnglish.Checked = True
                opc.CBOnline.Checked = True
                opc.RBMFRS485.Checked = True
                opc.txtBNDispositius.Text = "abc"
            End Sub)
        Comença(Sub() opc.BtnOK.PerformClick())
        Assert.Equal(Fes(Function() opc.LblNDispositius.Text) & " " & msg(113), Missatge())
        Fes(Sub() opc.txtBNDispositius.Text = "40")
        Comença(Sub() opc.BtnOK.PerformClick())
        Assert.Equal(msg(109), Missatge())
        Fes(Sub() opc.txtBNDispositius.Text = "5")
        Fes(Sub() opc.BtnOK.PerformClick())
        Espera(Function() Not opc.Visible)

        Dim linies() As String = IO.File.ReadAllLines(pathConfig.Replace("\", "/") & "config.dgt")
        Assert.Equal({"ENGLISH", "MF_RS485", "5"}, {linies(0), linies(2), linies(3)})
        Assert.Equal("&File", Fes(Function() fPrincipal.mnuFitxer.Text))

        ' Back to Spanish and offline, as the start left it.
        Comença(Sub() fPrincipal.MnuOpcions.PerformClick())
        opc = Dialeg(Of FormOpcions)()
        Fes(Sub()
                opc.RBEspanol.Checked = True
                opc.RBMFProgramacio.Checked = True
                opc.CBOffline.Checked = True
                opc.BtnOK.PerformClick()
            End Sub)
        Espera(Function() Not opc.Visible)
        Assert.Equal("MF_OFFLINE", vMFuncionament)
    End Sub

    ' Options to English with an SHA window open behind an SVA one: each window is translated
    ' with its own record, and the SVA stays the active one.
    <Fact>
    Public Sub LanguageChangeReachesEveryWindow()
        Arrenca()
        Dim sha As SHA = Nou(Of SHA)(Sub() Clica(fPrincipal.ToolBarGen, fPrincipal.TBBSHA), Function() fSHA)
        NouSva()
        Dim actiu As Integer = Fes(Function() NodeActiu)
        Try
            For Each angles As Boolean In {True, False}
                Comença(Sub() fPrincipal.MnuOpcions.PerformClick())
                Dim opc As FormOpcions = Dialeg(Of FormOpcions)()
                Fes(Sub()
                        opc.RBEnglish.Checked = angles
                        opc.RBEspanol.Checked = Not angles
                        opc.BtnOK.PerformClick()
                    End Sub)
                Espera(Function() Not opc.Visible)
                If angles Then Assert.Equal(txt(25), Fes(Function() sha.UCTRL1.CMBGA.Items(0)))
            Next
            Assert.Equal(actiu, Fes(Function() NodeActiu))
        Finally
            TancaTot()
        End Try
    End Sub

    <Fact>
    Public Sub ExitCancelKeepsProgramOpen()
        Arrenca()
        Comença(Sub() fPrincipal.MnuSortir.PerformClick())
        Dim s As Sortir = Dialeg(Of Sortir)()
        Assert.Equal(msg(125), Fes(Function() s.LblSortida.Text))
        Fes(Sub() s.botCancelar.PerformClick())
        Espera(Function() Not s.Visible)
        Assert.False(fiAplicacio)
        Assert.True(Fes(Function() fPrincipal.Visible))
    End Sub

    <Fact>
    Public Sub NewDialogChoicesBuildTemplatePath()
        Arrenca()
        ' A file at the path that RS-485, range 400 and program 1 give, holding another model.
        Dim plantilla As String = pathConfig.Replace("\", "/") & "SVA93A8vv400_Prg1.dgt"
        IO.File.WriteAllLines(plantilla, {"XXX93A800400", "1"})
        Try
            Comença(Sub() fPrincipal.MnuNouSVA.PerformClick())
            Dim d As FormNewOpen = Dialeg(Of FormNewOpen)()
            Fes(Sub() d.BtnN485.PerformClick())
            Fes(Sub()
                    d.CBGama.SelectedItem = "400"
                    d.BtnOK.PerformClick()
                End Sub)
            Comença(Sub() d.BtnPrg1.PerformClick())
            Assert.Equal("XXX93A800400 - SVA93A800400" & vbCrLf & vbCrLf & msg(117), Missatge())
        Finally
            IO.File.Delete(plantilla)
        End Try
    End Sub
End Class
