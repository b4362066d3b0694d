Imports System.IO
Imports System.Windows.Forms

' The settings jobs as the menus run them: Options, first start, report header, factory
' settings, update check, About. The update check asks the stand-in server that .ci/run starts.
Public Class SettingsTests

    Public Sub New()
        clRegKey.CheckSubKey()
        functions.fCheckAndSetRESXCulture()
    End Sub

    ''' <summary>The text of a message box (Mono draws it, no control holds it); else the form's title.</summary>
    Private Shared Function Message(f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>Runs the update check with update.xml beside the program saying this version.</summary>
    Private Shared Function CheckWithLocalVersion(version As String, mode As Integer, answer As DialogResult) As List(Of String)
        Dim local = Path.Combine(Application.StartupPath, "update.xml")
        Dim shipped = File.ReadAllText(local)
        Dim seen As New List(Of String)
        Ui.OnDialog = Function(f)
                          seen.Add(Message(f))
                          Return answer
                      End Function
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            File.WriteAllText(local, shipped.Replace("<Version>1.0.0</Version>", "<Version>" & version & "</Version>"))
            Ui.Run(Sub() Call New BriribexAutoUpdate().CheckSoftwareUpdate(mode))
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
            ' The check leaves its reader of update.xml open: let it go before writing the file back.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            File.WriteAllText(local, shipped)
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub UpdateCheck_OffersANewerServerVersionSaysLatestWhenEqualAndNothingWhenAhead()
        ' The stand-in server says 1.0.0. Yes on the offer ends in the check's own Catch here: Mono's
        ' download dialog throws, and the package holds no setup.exe to run.
        Assert.Empty(CheckWithLocalVersion("1.0.0", 0, DialogResult.OK))
        Assert.Empty(CheckWithLocalVersion("1.1.0", 1, DialogResult.OK))
        Dim older = CheckWithLocalVersion("0.9.0", 1, DialogResult.Yes)
        Assert.Equal(1, older.Count)
        Assert.Contains("1.0.0", older(0))
        Assert.Contains("0.9.0", older(0))
        ' The fourth check of the session still gets its answer.
        Assert.Equal({rsstrings.GetString("cSwLastVersion")}, CheckWithLocalVersion("1.0.0", 1, DialogResult.OK))
    End Sub

    <Fact>
    Public Sub ReportHeader_StoresTheCustomerFieldsAndReopensWithThem()
        Ui.OnDialog = Function(f)
                          Dim p = DirectCast(f, fProjectData)
                          p.txName.Text = "Ada Rossi"
                          p.txCity.Text = "Torino"
                          p.txZIP.Text = "10121"
                          p.btnOk.PerformClick()
                          Return DialogResult.None
                      End Function
        Try
            Assert.Equal(DialogResult.OK, Ui.Run(Function() AddProjectData()))
            Dim reopened As String = Nothing
            Ui.OnDialog = Function(f)
                              Dim p = DirectCast(f, fProjectData)
                              reopened = p.txName.Text & "|" & p.txCity.Text & "|" & p.txZIP.Text
                              Return DialogResult.Cancel
                          End Function
            Assert.Equal(DialogResult.Cancel, Ui.Run(Function() AddProjectData()))
            Assert.Equal("Ada Rossi|Torino|10121", reopened)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
    End Sub

    <Fact>
    Public Sub About_ShowsNameVersionAndCopyright()
        Dim shown As String = Nothing
        Ui.OnDialog = Function(f)
                          shown = String.Join(vbLf, f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                          Return DialogResult.OK
                      End Function
        Try
            Ui.Run(Sub() MireLin.My.MyProject.Forms.fAboutBox.ShowDialog())
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
        Assert.Contains("MireLin", shown)
        Assert.Contains("1.0.0", shown)
        Assert.Contains("Copyright © Lorvirix", shown)
    End Sub

End Class
