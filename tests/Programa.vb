Imports System.Threading
Imports System.Reflection
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the program once for the whole run, as its Main does, on a thread of its own, and lets
''' the tests act on its windows and answer its dialogs.
''' </summary>
Public Module Programa
    Private fil As Thread
    ' What the start showed: the options tab it opened on and the messages it gave.
    Public PestanyaInicial As Integer = -1
    Public MissatgeInici As String

    Public Sub Arrenca()
        If fil IsNot Nothing Then Exit Sub
        fil = New Thread(New ThreadStart(AddressOf Inici.Main))
        fil.SetApartmentState(ApartmentState.STA)
        fil.IsBackground = True
        fil.Start()
        ' Main builds the main window on its own thread before the tests may reach it.
        Do
            Thread.Sleep(200)
        Loop Until fPrincipal.IsHandleCreated
        ' The first start has no config\config.dgt: the options dialog opens on its mode tab,
        ' then the program says it falls to offline mode.
        Dim opc As FormOpcions = Dialeg(Of FormOpcions)(120)
        PestanyaInicial = Fes(Function() opc.TabControl.SelectedIndex)
        Comença(Sub() opc.Close())
        MissatgeInici = Missatge()
        Espera(Function() modConstants.procesInici >= 2)
    End Sub

    Public Function Fes(Of T)(ByVal f As Func(Of T)) As T
        Return CType(fPrincipal.Invoke(f), T)
    End Function

    Public Sub Fes(ByVal a As Action)
        fPrincipal.Invoke(a)
    End Sub

    ' For a step that opens a modal dialog: it runs on the program's thread without waiting.
    Public Sub Comença(ByVal a As Action)
        fPrincipal.BeginInvoke(a)
    End Sub

    Public Sub Espera(ByVal condicio As Func(Of Boolean), Optional ByVal segons As Integer = 30)
        Dim limit As Date = Now.AddSeconds(segons)
        Do Until Fes(condicio)
            If Now > limit Then Throw New TimeoutException("the program did not reach the state awaited; open: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & " " & f.Text)))
            Thread.Sleep(50)
        Loop
    End Sub

    ' Waits for an open window of type T and gives it.
    Public Function Dialeg(Of T As Form)(Optional ByVal segons As Integer = 30) As T
        Dim trobat As T = Nothing
        Espera(Function()
                   trobat = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                   Return trobat IsNot Nothing
               End Function, segons)
        Return trobat
    End Function

    ' Waits for a message box, answers it and gives its text.
    Public Function Missatge(Optional ByVal resposta As DialogResult = DialogResult.OK, Optional ByVal segons As Integer = 30) As String
        Dim caixa As Form = Nothing
        Espera(Function()
                   caixa = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                   Return caixa IsNot Nothing
               End Function, segons)
        Dim text As String = CStr(caixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caixa))
        Fes(Sub() caixa.DialogResult = resposta)
        Espera(Function() Not caixa.Visible)
        Return text
    End Function

    ' Moves the line's ports to a base where nothing listens.
    Public Sub BaseLliure()
        Dim lliure As New TcpListener(IPAddress.Loopback, 0)
        lliure.Start()
        Environment.SetEnvironmentVariable("COMM_TCP_BASE", (CType(lliure.LocalEndpoint, IPEndPoint).Port - 1).ToString)
        lliure.Stop()
    End Sub

    ' Starts the stand-in line as port 1 of a free base port, with the relays given on its command line.
    Public Function Linia(ByVal args As String) As Process
        BaseLliure()
        Dim inici As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DeviceBus.exe") & """ " & args)
        inici.UseShellExecute = False
        inici.RedirectStandardOutput = True
        Dim p As Process = Process.Start(inici)
        Do Until p.StandardOutput.ReadLine().Contains("listening")
        Loop
        Assert.Equal(0, Fes(Function() CInt(testComm("1", False))))
        Return p
    End Function

    ' One relay at the node given, from a New template in config\, with the length of its log block.
    Public Function Rele(ByVal node As Integer, ByVal plantilla As String, ByVal longLog As Integer) As String
        Dim dgt As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "config", plantilla)
        Return node & " """ & Path.GetFullPath(dgt) & """ " & longLog
    End Function

    ' Starts the stand-in line with one relay at node 0 and opens its form through Communication/Search devices.
    Public Function BuscaRele(Of T As Form)(ByVal plantilla As String, ByVal longLog As Integer, ByRef bus As Process) As T
        bus = Linia(Rele(0, plantilla, longLog))
        Comença(Sub() fPrincipal.cercarAparells())
        Dim f As T = Dialeg(Of T)()
        Espera(Function() Not withinProgressBarProces)
        Return f
    End Function

    ' Closes every device form without saving.
    Public Sub TancaTot()
        Comença(Sub() closeMdiWindows(3))
        Missatge(DialogResult.No)
        Espera(Function() fPrincipal.MdiChildren.Length = 0)
    End Sub

    ' New from a family's menu item or toolbar button, which obre starts: New, Standard, the range
    ' the dialog preselects and Program 0, as a user picks them.
    Public Function Nou(Of T As Form)(ByVal obre As Action, ByVal finestres As Func(Of T())) As T
        Dim oberts As Integer = Fes(Function() fPrincipal.MdiChildren.Length)
        obre()
        Dim dlg As FormNewOpen = Dialeg(Of FormNewOpen)()
        ' A toolbar button first asks New or Open.
        Fes(Sub() If dlg.BtnNou.Visible Then dlg.BtnNou.PerformClick())
        Fes(Sub() dlg.BtnNStd.PerformClick())
        Fes(Sub() dlg.BtnOK.PerformClick())
        Fes(Sub() dlg.BtnPrg0.PerformClick())
        Espera(Function() fPrincipal.MdiChildren.Length > oberts AndAlso finestres()(NodeActiu) IsNot Nothing AndAlso finestres()(NodeActiu).Visible)
        Return Fes(Function() finestres()(NodeActiu))
    End Function

    ' File/New/SVA.
    Public Function NouSva() As SVA
        Return Nou(Of SVA)(Sub() Comença(Sub() fPrincipal.MnuNouSVA.PerformClick()), Function() fSVA)
    End Function

    ' Answers the program's open or save dialog with the file given, as a user types its name and presses its button.
    Public Sub TriaFitxer(ByVal dlg As FileDialog, ByVal fitxer As String)
        Dim camp As Func(Of String, Object) = Function(nom) GetType(FileDialog).GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
        Dim boto As Button = CType(camp("openSaveButton"), Button)
        Espera(Function() boto.Visible)
        Fes(Sub()
                CType(camp("fileNameComboBox"), ComboBox).Text = fitxer
                boto.PerformClick()
            End Sub)
    End Sub

    ' A click on a toolbar button, through the toolbar's own ButtonClick.
    Public Sub Clica(ByVal barra As ToolBar, ByVal boto As ToolBarButton)
        Dim clic As MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Comença(Sub() clic.Invoke(barra, New Object() {New ToolBarButtonClickEventArgs(boto)}))
    End Sub
End Module
