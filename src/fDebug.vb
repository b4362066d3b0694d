''' <summary>
''' Shown after a scan when "Set Debug mode" is on, before the charts are drawn: the lines the
''' module answered and the rows read from them.
''' </summary>
Public Class fDebug
    Inherits System.Windows.Forms.Form

    Private txtLines As TextBox
    Private dgRows As DataGridView

    Public Sub New()
        Me.Text = "Debug"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(800, 500)
        txtLines = New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Top, .Height = 200}
        dgRows = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Me.Controls.Add(dgRows)
        Me.Controls.Add(txtLines)
    End Sub

    Private Sub fDebug_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If fObj IsNot Nothing AndAlso fObj.lList IsNot Nothing Then
            txtLines.Lines = fObj.lList.ToArray()
        Else
            txtLines.Clear()
        End If
        dgRows.DataSource = dsProject.Tables(cDataGraphic).Copy()
    End Sub

End Class
