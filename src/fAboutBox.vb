''' <summary>
''' The About window: the program's name, version and copyright.
''' </summary>
Public Class fAboutBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolTipOption As New ToolTip
    Private lInfo As Label

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 150)
        ' With DialogResult set to OK, the button closes the modal dialog without a Click handler,
        ' and as AcceptButton it also answers Enter.
        Dim btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        lInfo = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        ' The Fill label is added before the Bottom-docked button because docking lays out the
        ' last-added control first, so the button takes its strip and the label fills the rest.
        Me.Controls.Add(lInfo)
        Me.Controls.Add(btnOk)
        Me.AcceptButton = btnOk
    End Sub

    Private Sub fAboutBox_Load(sender As Object, e As EventArgs) Handles Me.Load
        With My.Application.Info
            Me.Text = .Title
            lInfo.Text = .ProductName & vbCrLf & .Version.ToString() & vbCrLf & .Copyright & vbCrLf & .Description
        End With
    End Sub

End Class
