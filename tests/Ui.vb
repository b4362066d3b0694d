Imports System.Threading
Imports System.Windows.Forms

' Runs test code on one STA thread with a message loop, where the program's default form
' instances (My.Forms.fMain ...) live, and answers the modal dialogs the code opens.
Public Module Ui

    Private uiThread As Thread
    Private pump As Control
    Private answerTimer As Windows.Forms.Timer

    ''' <summary>
    ''' Decides the answer to each modal dialog (MsgBox included) as it opens; DialogResult.None
    ''' leaves it open. The default answers Cancel; fWaiting closes by itself.
    ''' </summary>
    Public OnDialog As Func(Of Form, DialogResult) = AddressOf DefaultAnswer

    ''' <summary>The text (title and message) of every dialog answered so far.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    Public Function DefaultAnswer(f As Form) As DialogResult
        Return DialogResult.Cancel
    End Function

    ''' <summary>Runs the action on the UI thread and waits; its exception is rethrown here.</summary>
    Public Sub Run(action As Action)
        Start()
        Dim err As Exception = Nothing
        pump.Invoke(New Action(Sub()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                               End Sub))
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = f())
        Return result
    End Function

    ''' <summary>Clicks the menu or toolbar item on the UI thread, answering the dialogs it opens.</summary>
    Public Sub Click(item As Func(Of ToolStripItem), Optional answer As Func(Of Form, DialogResult) = Nothing)
        OnDialog = If(answer, AddressOf DefaultAnswer)
        Try
            Run(Sub() item().PerformClick())
        Finally
            OnDialog = AddressOf DefaultAnswer
        End Try
    End Sub

    ''' <summary>Waits (letting the UI thread work) until the condition holds on the UI thread.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < limit
            If Run(condition) Then Return True
            Thread.Sleep(200)
        End While
        Return False
    End Function

    ''' <summary>The program's main window, shown once (Load, HandleCreated and Shown run).</summary>
    Public Function ShowMain() As fMain
        Dim main = Run(Function()
                           ' Not a first start: the first-start Options dialog would open otherwise.
                           clRegKey.UpdateKey("First installation", False)
                           Dim f As fMain = MireLin.My.MyProject.Forms.fMain
                           If Not f.Visible Then f.Show()
                           Return f
                       End Function)
        ' The start's module check (first timer tick, fWaiting while it connects) is over: while
        ' fWaiting is up the window takes no clicks.
        WaitFor(Function() Not main.tCheckTelit.Enabled AndAlso Not Application.OpenForms.OfType(Of fWaiting).Any())
        Return main
    End Function

    ''' <summary>
    ''' What GoScan clears before a scan and its worker hands over when the survey ends: the program
    ''' completes the scan from these survey lines. Call it on the UI thread.
    ''' </summary>
    Public Sub CompleteScan(main As fMain, lines As IEnumerable(Of String))
        ClearAllGraphs()
        fObj = New ListCom With {.lList = lines.ToList(), .cmStatus = False}
        GetType(fMain).GetMethod("bkgWorker_RunWorkerCompleted", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance) _
            .Invoke(main, {main.bkgWorker, New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, Nothing, False)})
    End Sub

    Private Sub Start()
        If uiThread IsNot Nothing Then Exit Sub
        Dim ready As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                  pump = New Control()
                                  pump.CreateControl()
                                  Dim h = pump.Handle
                                  answerTimer = New Windows.Forms.Timer With {.Interval = 150}
                                  AddHandler answerTimer.Tick, AddressOf AnswerDialogs
                                  answerTimer.Start()
                                  ready.Set()
                                  Application.Run()
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne()
        ' The forms are disposed on their own thread before the runner exits: left to the
        ' finalizers, Mono's toolstrip text boxes fail in GDI+ at shutdown.
        AddHandler AppDomain.CurrentDomain.ProcessExit,
            Sub() pump.Invoke(New Action(Sub()
                                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                 f.Dispose()
                                             Next
                                             Application.ExitThread()
                                         End Sub))
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse TypeOf f Is fWaiting OrElse Not f.Visible Then Continue For
            Dim answer = OnDialog(f)
            If answer = DialogResult.None Then Continue For
            Dialogs.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            f.DialogResult = answer
        Next
    End Sub

End Module
