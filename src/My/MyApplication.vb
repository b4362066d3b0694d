Namespace My

    ' The compiler's Main (MyType WindowsForms) runs My.Application: it starts with the default
    ' instance of fMain, through which every module drives the user interface.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MireLin.My.Forms.fMain
        End Sub

    End Class

End Namespace
