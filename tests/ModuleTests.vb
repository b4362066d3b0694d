Imports System.Windows.Forms

' The module found and read through the program's own code, against the Telit module stand-in
' that .ci/run starts with its defaults (stubs/start-module.sh; the runner has stubs/ptyshim.so
' preloaded so SerialPort opens the pty).
Public Class ModuleTests

    <Fact>
    Public Sub ConnectTelitModuleAction_ReadsImeiModelAndFirmwareFromTheModule()
        Dim f As fMain = Ui.Run(Function() MireLin.My.MyProject.Forms.fMain)
        Config.imei = 0
        Config.telitModule = ""
        Config.telitFw = ""

        ' TelitScanner then SetTelitModule, off the UI thread as fWaiting runs them.
        f.ConnectTelitModuleAction()

        Assert.StartsWith("/dev/tty", Config.srPort)
        Assert.Equal(356938035643809L, Config.imei)
        Assert.Equal("LE910C1-EU", Config.telitModule)
        Assert.Equal("25.30.226-P0F.225000", Config.telitFw)
    End Sub

    <Fact>
    Public Sub SetTelitModule_ClosesThePortWhenItStopsEarly()
        Dim f As fMain = Ui.Run(Function() MireLin.My.MyProject.Forms.fMain)
        ' The module reports another test mode than the one configured: it is switched, and no more.
        Config.opeTestMode = 1
        Try
            f.ConnectTelitModuleAction()
        Finally
            Config.opeTestMode = 0
        End Try
        Assert.False(spModule.IsOpen)

        ' A port where nothing answers: the first read times out.
        Dim link = "/dev/ttyACM8"
        Dim silent = Process.Start(New ProcessStartInfo("socat", $"-u pty,raw,echo=0,link={link} open:/dev/null") With {.UseShellExecute = False})
        Dim port = Config.srPort
        Try
            Assert.True(Ui.WaitFor(Function() IO.File.Exists(link), 5))
            Config.srPort = link
            Assert.Throws(Of TimeoutException)(Sub() f.SetTelitModule())
            Assert.False(spModule.IsOpen)
        Finally
            Config.srPort = port
            Process.Start("kill", silent.Id.ToString()).WaitForExit()
            silent.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub CheckFirmwareUpdate_OffersOnlyAPackageNewerThanTheModule()
        fCheckAndSetRESXCulture()
        Dim before = Ui.Dialogs.Count
        Ui.OnDialog = Function(d) DialogResult.No
        Try
            ' The build's firmware package holds 25.30.226: the module's own version is no offer, an
            ' older one is.
            Ui.Run(Sub() Call New BriribexAutoUpdate().CheckFirmwareUpdate("25.30.226-P0F.225000"))
            Assert.Equal(before, Ui.Dialogs.Count)
            Ui.Run(Sub() Call New BriribexAutoUpdate().CheckFirmwareUpdate("25.30.225-P0F.225000"))
            Assert.Equal(before + 1, Ui.Dialogs.Count)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
    End Sub

End Class
