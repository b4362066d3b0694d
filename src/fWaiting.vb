''' <summary>
''' A small modal window shown while an action runs. The action starts once the window is shown,
''' off the user-interface thread so the window paints, and the window closes when it ends, also
''' when it throws.
''' </summary>
Public Class fWaiting
    Inherits System.Windows.Forms.Form

    Private ReadOnly action As Action

    Public Sub New(ByVal action As Action)
        Me.action = action
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 40)
        Me.Controls.Add(New ProgressBar With {.Dock = DockStyle.Fill, .Style = ProgressBarStyle.Marquee})
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Dim worker As New Threading.Thread(
            Sub()
                Try
                    action()
                Catch ex As Exception
                    WriteLog(5, ex.Message & vbNewLine)
                Finally
                    Me.BeginInvoke(New Action(AddressOf Me.Close))
                End Try
            End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub

End Class
