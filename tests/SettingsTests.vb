Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The settings jobs as the menus run them: Options, first start, report header, factory
' settings, update check, About. The update check asks the stand-in server that .ci/run starts.
Public Class SettingsTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Public Sub New()
        clRegKey.CheckSubKey()
        functions.fCheckAndSetRESXCulture()
    End Sub

    ''' <summary>The text of a message box (Mono draws it, no control holds it); else the form's title.</summary>
    Private Shared Function Message(f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Flags)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>A click on a grid cell: the grid takes the focus, then its own mouse handling runs.</summary>
    Private Shared Sub Click(g As DataGridView, col As Integer, row As Integer)
        g.Focus()
        Dim r = g.GetCellDisplayRectangle(col, row, False)
        GetType(DataGridView).GetMethod("OnMouseDown", Flags).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)})
    End Sub

    ''' <summary>
    ''' A quick double-click on a cell as Mono's grid takes it: the cell under the pointer gets CellDoubleClick,
    ''' the presses land where the last click was (the current cell stays).
    ''' </summary>
    Private Shared Sub DoubleClick(g As DataGridView, col As Integer, row As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Flags).Invoke(g, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>
    ''' Keys typed (SendKeys' notation) as X key events to the focused control, one by one; a Tab or an Enter
    ''' goes to its PreProcessMessage first, as the dialog's own loop does (DoEvents leaves that out).
    ''' </summary>
    Private Shared Sub Type(f As Form, text As String)
        Dim sk = GetType(SendKeys), st = BindingFlags.Static Or BindingFlags.NonPublic
        Dim xplat = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        For Each k As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, "{[^}]+}|.")
            Dim focused = Control.FromHandle(CType(xplat.GetMethod("GetFocus", st).Invoke(Nothing, Nothing), IntPtr))
            Dim dialogKey = If(k.Value = "{TAB}", Keys.Tab, If(k.Value = "{ENTER}", Keys.Return, Keys.None))
            If dialogKey <> Keys.None AndAlso focused.PreProcessMessage(Windows.Forms.Message.Create(focused.Handle, &H100, New IntPtr(dialogKey), IntPtr.Zero)) Then Continue For
            sk.GetMethod("Parse", st).Invoke(Nothing, {k.Value})
            xplat.GetMethod("SendInput", st).Invoke(Nothing, {f.Handle, sk.GetField("keys", st).GetValue(Nothing)})
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>The ColorDialog behind Mono's colour dialog window, or Nothing.</summary>
    Private Shared Function ColorDialogOf(f As Form) As ColorDialog
        Dim fi = f.GetType().GetField("owner", Flags)
        Return If(fi Is Nothing, Nothing, TryCast(fi.GetValue(f), ColorDialog))
    End Function

    ''' <summary>
    ''' Runs a job that ends in Application.Restart and tells whether it asked for the restart. Mono's
    ''' Restart first asks the open windows to close (ApplicationExitCall), which they refuse here,
    ''' then starts its mono binary with this process's command line: that binary is /bin/true here,
    ''' so neither the test process ends nor a second test run starts.
    ''' </summary>
    Private Shared Function RunRestarting(job As Action) As Boolean
        Dim asked = False
        Dim refuse As FormClosingEventHandler = Sub(s, e)
                                                    If e.CloseReason = CloseReason.ApplicationExitCall Then e.Cancel = True : asked = True
                                                End Sub
        Dim locator = GetType(Form).Assembly.GetType("System.MonoToolsLocator").GetField("Mono")
        Dim mono = locator.GetValue(Nothing)
        ' Closing the window for the restart asks whether to save a connected module's scan: kept.
        Dim answer = Ui.OnDialog
        Ui.OnDialog = Function(f) If(TypeOf f Is fAskSaveScan, DialogResult.Cancel, answer(f))
        Dim open = Ui.Run(Function() Application.OpenForms.Cast(Of Form).ToList())
        Ui.Run(Sub() open.ForEach(Sub(f) AddHandler f.FormClosing, refuse))
        locator.SetValue(Nothing, "/bin/true")
        Try
            Ui.Run(job)
        Finally
            locator.SetValue(Nothing, mono)
            Ui.Run(Sub() open.ForEach(Sub(f) RemoveHandler f.FormClosing, refuse))
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
        Return asked
    End Function

    ''' <summary>
    ''' Opens Options from the menu, does the steps in the dialog, then Cancel; returns the text of
    ''' every other dialog shown meanwhile (each answered OK).
    ''' </summary>
    Private Shared Function InOptions(main As fMain, steps As Action(Of fConfig)) As List(Of String)
        Dim others As New List(Of String)
        Dim busy = False, stuck = 0
        Ui.Click(Function() main.miOptions,
                 Function(f)
                     If Not TypeOf f Is fConfig Then
                         others.Add(Message(f))
                         Return DialogResult.OK
                     End If
                     ' A dialog that can't close (its Load broke) is thrown away after 30 s.
                     If busy Then stuck += 1 : If stuck = 200 Then f.Dispose()
                     If busy Then Return DialogResult.None
                     busy = True
                     Dim c = DirectCast(f, fConfig)
                     c.BeginInvoke(New Action(Sub()
                                                  Try
                                                      steps(c)
                                                  Finally
                                                      c.DialogResult = DialogResult.Cancel
                                                  End Try
                                              End Sub))
                     Return DialogResult.None
                 End Function)
        Return others
    End Function

    ''' <summary>The settings a started program holds: a new fMain reads them from the registry.</summary>
    Private Shared Function SettingsAtStart() As cfg
        Return Ui.Run(Function()
                          Dim running = Config
                          Config = New cfg
                          Using f As New fMain
                          End Using
                          Dim read = Config
                          Config = running
                          Return read
                      End Function)
    End Function

    <Fact>
    Public Sub Options_OkStoresEveryTabAndTheRestartedProgramReadsThem()
        Dim main = Ui.ShowMain()
        Dim before = Config
        Dim local = Path.Combine(Config.LocalDataPath, "local.xml")
        Dim busy = False, stuck = 0
        Ui.OnDialog = Function(f)
                          Dim cd = ColorDialogOf(f)
                          If cd IsNot Nothing Then
                              cd.Color = Color.FromArgb(255, 0, 200, 0)
                              Return DialogResult.OK
                          End If
                          If Not TypeOf f Is fConfig Then Return DialogResult.OK
                          ' A dialog that can't close (its Load broke) is thrown away after 30 s.
                          If busy Then stuck += 1 : If stuck = 200 Then f.Dispose()
                          If busy Then Return DialogResult.None
                          busy = True
                          ' Worked from the dialog's own loop, where the colour dialogs it opens get answered.
                          Dim c = DirectCast(f, fConfig)
                          c.BeginInvoke(New Action(Sub()
                          Try
                          With c
                              .tabContainer.SelectedTab = .tabGeneral
                              .cmbLanguage.Focus()
                              .cmbLanguage.SelectedIndex = Array.IndexOf(culturesAvailable, "de-DE")
                              .txtLicense.Focus()
                              .txtLicense.Text = "271828"
                              .chkContextHelp.Focus()
                              .chkContextHelp.Checked = False
                              .tabContainer.SelectedTab = .tabAestetical
                              .btnBkColor.PerformClick()
                              .rbVertical.PerformClick()
                              .rbFromDown.PerformClick()
                              .tabContainer.SelectedTab = .TabToolTipServiceOpt
                              .chkBoxTTOpInfos.SetItemChecked(8, True)
                              .rbtChannelsScan.PerformClick()
                              .tabContainer.SelectedTab = .tabOperators
                              ' A new operator: its name in the new row, Tab, a double-click on its colour, its
                              ' MCC+MNC, Enter; then a click on the first operator's MCC+MNC, a double-click on its colour.
                              Dim g = .dgOperators, row = g.NewRowIndex
                              Click(g, 0, row) : Type(c, "New Op{TAB}")
                              DoubleClick(g, 2, row)
                              Click(g, 3, row) : Type(c, "22277{ENTER}")
                              Click(g, 3, 0) : DoubleClick(g, 2, 0)
                              .tabContainer.SelectedTab = .tabCustomerData
                              .txName.Text = "Ada"
                              .btnOk.PerformClick()
                          End With
                          Finally
                              If c.DialogResult = DialogResult.None Then c.DialogResult = DialogResult.Cancel
                          End Try
                                                   End Sub))
                          Return DialogResult.None
                      End Function
        Dim recoloured = CStr(dtServices.Rows(0)("id"))
        ' An operator a services file gives no colour (0): the services stay whole after OK.
        Dim uncoloured = Path.Combine(Application.StartupPath, "services", "uncoloured.xml")
        File.WriteAllText(uncoloured, "<services><iddata><name>Plain</name><virtual>no</virtual><color>0</color><id>22299</id></iddata></services>")
        Ui.Run(Sub() LoadServicesDS())
        Try
            Assert.True(RunRestarting(Sub() main.miOptions.PerformClick()))
            Assert.Equal(1, dtServices.Select("id='22299' AND color='0'").Length)

            Dim s = SettingsAtStart()
            Assert.Equal("de-DE", s.language)
            Assert.Equal("271828", s.cKeyRegistrationValue)
            Assert.False(s.ContextHelp)
            Assert.Equal(Color.FromArgb(255, 0, 200, 0).ToArgb, s.BkgGraphicsColour.ToArgb)
            Assert.True(s.BarVertical)
            Assert.True(s.filter_FromDown)
            Assert.True(s.chkbx_RSRP)
            Assert.False(s.FullScanMode)
            Assert.Contains("|Ada|", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(clRegKey.ReadKey("cKeyU", ""))))
            ' The recoloured and the added operator come back from local.xml.
            Assert.Equal(CStr(Color.FromArgb(255, 0, 200, 0).ToArgb), CStr(dtServices.Select("id='" & recoloured & "'")(0)("color")))
            Assert.Equal({"New Op", CStr(Color.FromArgb(255, 0, 200, 0).ToArgb)}, {CStr(dtServices.Select("id='22277'")(0)("name")), CStr(dtServices.Select("id='22277'")(0)("color"))})
        Finally
            Ui.Run(Sub()
                       Config = before
                       UpdateRegisty()
                       clRegKey.UpdateKey("cKeyU", "fHx8fHx8fHx8fA==")
                       File.Delete(local)
                       File.Delete(uncoloured)
                       LoadServicesDS()
                       fCheckAndSetRESXCulture()
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Options_RefusesADuplicateOperatorId()
        Dim main = Ui.ShowMain()
        Dim refused = InOptions(main, Sub(c)
                                          c.tabContainer.SelectedTab = c.tabOperators
                                          Dim g = c.dgOperators, used = CStr(g(3, 0).Value), row = g.NewRowIndex
                                          ' The first operator's id typed into the new row, Enter; then a free one.
                                          Click(g, 3, row) : Type(c, used & "{ENTER}")
                                          Click(g, 3, row) : Type(c, "9{ENTER}")
                                          ' The first operator's id typed over the second's, Enter; then Cancel.
                                          Click(g, 3, 1) : Type(c, used & "{ENTER}")
                                      End Sub)
        Dim unique = rsstrings.GetString("cMCCMNCUnique")
        Assert.Equal({unique, unique}, refused)
    End Sub

    <Fact>
    Public Sub Options_LeavingTheLanguageUnchosenKeepsASavedOneNotListed()
        Dim main = Ui.ShowMain()
        Dim before = Config
        Ui.Run(Sub() Config.language = "pt-BR")
        Try
            Assert.Empty(InOptions(main, Sub(c)
                                             ' Nothing is chosen in the list: focus in and out of it.
                                             c.tabContainer.SelectedTab = c.tabGeneral
                                             c.cmbLanguage.Focus()
                                             c.txtLicense.Focus()
                                         End Sub))
        Finally
            Ui.Run(Sub() Config = before)
        End Try
    End Sub

    <Fact>
    Public Sub FirstStart_OpensOptionsStoresThemAndTheNextStartGoesStraightToTheWindow()
        Dim main = Ui.ShowMain()
        Dim shown = main.GetType().GetMethod("fMain_Shown", Flags)
        Dim pages As New List(Of String)
        Dim restartMessage As String = Nothing
        Ui.OnDialog = Function(f)
                          Dim c = TryCast(f, fConfig)
                          If c Is Nothing Then
                              restartMessage = Message(f)
                              Return DialogResult.OK
                          End If
                          pages.Add(String.Join(",", c.tabContainer.TabPages.Cast(Of TabPage).Select(Function(p) p.Name)) & ">" & c.tabContainer.SelectedTab.Name)
                          ' Next, then OK on the user's data.
                          If pages.Count = 1 Then c.txtLicense.Focus() : c.txtLicense.Text = "161803" : c.btnOk.Focus()
                          If pages.Count = 2 Then c.txName.Text = "Grace"
                          If pages.Count <= 2 Then c.btnOk.PerformClick()
                          Return DialogResult.None
                      End Function
        Try
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cMasterKey & Application.ProductName, True).DeleteValue("First installation")
            Assert.True(RunRestarting(Sub() shown.Invoke(main, {main, EventArgs.Empty})))
            Assert.Equal({"tabGeneral,tabCustomerData>tabGeneral", "tabGeneral,tabCustomerData>tabCustomerData"}, pages)
            Assert.Equal(rsstrings.GetString("cRestartApplication"), restartMessage)
            Assert.Equal("161803", SettingsAtStart().cKeyRegistrationValue)
            Assert.Contains("|Grace|", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(clRegKey.ReadKey("cKeyU", ""))))

            ' The next start: no dialog.
            pages.Clear()
            Ui.Run(Sub() shown.Invoke(main, {main, EventArgs.Empty}))
            Assert.Empty(pages)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
            Ui.Run(Sub()
                       UpdateRegisty()
                       clRegKey.UpdateKey("cKeyU", "fHx8fHx8fHx8fA==")
                   End Sub)
        End Try
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FactorySettings_KeepOnlyTheLicenceKeyDropLocalXmlAndRestart(withLocalXml As Boolean)
        Dim main = Ui.ShowMain()
        Dim local = Path.Combine(Config.LocalDataPath, "local.xml")
        Dim before = Config
        Ui.Run(Sub()
                   clRegKey.UpdateKey("Key", "141421")
                   clRegKey.UpdateKey("Vertical mode", True)
               End Sub)
        ' Without: no operator was ever added or recoloured.
        If withLocalXml Then File.WriteAllText(local, "<DocumentElement />") Else File.Delete(local)
        Dim asked As New List(Of String)
        Ui.OnDialog = Function(f)
                          asked.Add(Message(f))
                          Return If(asked.Count = 1, DialogResult.Yes, DialogResult.OK)
                      End Function
        Try
            Assert.True(RunRestarting(Sub() main.miFactorySetup.PerformClick()))
            Assert.Equal({rsstrings.GetString("cMakeFactorySetup"), rsstrings.GetString("cRestartApplication")}, asked)
            Assert.False(File.Exists(local))
            Dim s = SettingsAtStart()
            Assert.Equal("141421", s.cKeyRegistrationValue)
            Assert.False(s.BarVertical)
            Assert.Equal("auto", s.language)
        Finally
            Ui.Run(Sub()
                       Config = before
                       UpdateRegisty()
                       clRegKey.UpdateKey("First installation", False)
                   End Sub)
        End Try
    End Sub

    ''' <summary>Runs the update check with update.xml beside the program saying this version.</summary>
    Private Shared Function CheckWithLocalVersion(version As String, mode As Integer, answer As DialogResult) As List(Of String)
        Dim main = Ui.ShowMain()
        Dim local = Path.Combine(Application.StartupPath, "update.xml")
        Dim shipped = File.ReadAllText(local)
        Dim seen As New List(Of String)
        Ui.OnDialog = Function(f)
                          seen.Add(Message(f))
                          Return answer
                      End Function
        Try
            File.WriteAllText(local, shipped.Replace("<Version>1.0.0</Version>", "<Version>" & version & "</Version>"))
            Ui.Run(Sub() main.CheckUpdates(mode))
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
            File.WriteAllText(local, shipped)
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub UpdateCheck_OffersANewerServerVersionSaysLatestWhenEqualAndNothingWhenAhead()
        ' The stand-in server says 1.0.0. The offer is answered No: Yes downloads the package, starts
        ' its setup and ends the process.
        Assert.Empty(CheckWithLocalVersion("1.0.0", 0, DialogResult.OK))
        Assert.Empty(CheckWithLocalVersion("1.1.0", 1, DialogResult.OK))
        Dim older = CheckWithLocalVersion("0.9.0", 1, DialogResult.No)
        Assert.Equal(1, older.Count)
        Assert.Contains("1.0.0", older(0))
        Assert.Contains("0.9.0", older(0))
        ' The fourth check of the session still gets its answer.
        Assert.Equal({rsstrings.GetString("cSwLastVersion")}, CheckWithLocalVersion("1.0.0", 1, DialogResult.OK))
        ' The next check by itself at start falls 15 days later.
        Assert.InRange(CLng(clRegKey.ReadKey("schedule check update", 0)) - EpochNow(), 1296000L - 60, 1296000L)
    End Sub

    <Fact>
    Public Sub UpdateCheck_YesToAnOfferWhoseSetupFailsSaysSoAndTheProgramGoesOn()
        ' The package's setup hands the install to msiexec, which is not on the tests' PATH: it fails.
        Dim seen = CheckWithLocalVersion("0.9.0", 1, DialogResult.Yes)
        Assert.Equal(2, seen.Count)
        Assert.Contains("setup.exe: exit code", seen(1))
    End Sub

    <Fact>
    Public Sub ReportHeader_StoresTheCustomerFieldsAndReopensWithThem()
        Dim main = Ui.ShowMain()
        Ui.OnDialog = Function(f)
                          Dim p = DirectCast(f, fProjectData)
                          p.txName.Text = "Ada Rossi"
                          p.txAddress.Text = "Via Po 1"
                          p.txMore.Text = "Roof"
                          p.btnOk.PerformClick()
                          Return DialogResult.None
                      End Function
        Try
            Ui.Run(Sub() main.miChangeHeader.PerformClick())
            Dim reopened As String = Nothing
            Ui.OnDialog = Function(f)
                              Dim p = DirectCast(f, fProjectData)
                              reopened = p.txName.Text & "|" & p.txAddress.Text & "|" & p.txMore.Text
                              Return DialogResult.Cancel
                          End Function
            Ui.Run(Sub() main.tssChangeHeader.PerformClick())
            Assert.Equal("Ada Rossi|Via Po 1|Roof", reopened)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
    End Sub

    <Fact>
    Public Sub About_ShowsNameVersionAndCopyright()
        Dim main = Ui.ShowMain()
        Dim shown As String = Nothing
        Ui.Click(Function() main.miAboutBox,
                 Function(f)
                     shown = String.Join(vbLf, f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                     Return DialogResult.OK
                 End Function)
        ' The program's name, version and copyright: under the runner the program is the runner.
        Dim program = Assembly.GetEntryAssembly()
        Assert.Contains(Application.ProductName, shown)
        Assert.Contains(program.GetName().Version.ToString(), shown)
        Assert.Contains(program.GetCustomAttribute(Of AssemblyCopyrightAttribute)().Copyright, shown)
    End Sub

    <Fact>
    Public Sub HelpAndWebPage_FromTheMenus_ReachTheViewer()
        Dim main = Ui.ShowMain()
        ' The viewer xdg-open hands them to: a script that notes what it was given.
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "mirelin-viewer-" & Guid.NewGuid().ToString("N"))).FullName
        Dim seen = IO.Path.Combine(dir, "seen.txt")
        Dim viewer = IO.Path.Combine(dir, "viewer")
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & seen & """" & vbLf)
        Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", viewer)
        Ui.Run(Sub() main.miHelp.PerformClick())
        Ui.Run(Sub() main.miExternalWeb.PerformClick())
        Dim lines As String() = {}
        For i = 1 To 50
            If IO.File.Exists(seen) Then lines = IO.File.ReadAllLines(seen)
            If lines.Length >= 2 Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Equal(2, lines.Length)
        Assert.True(IO.File.Exists(lines.Single(Function(l) l.EndsWith("help/it/index.htm"))))
        Assert.Contains(Ui.Run(Function() CStr(Config.WebLink)), lines)
    End Sub

End Class
