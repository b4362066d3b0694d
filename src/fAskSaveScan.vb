' Shows a save prompt with Save, Don't Save and Cancel buttons, each of which closes the form with
' DialogResult Yes, No or Cancel. On Load, every caption and tooltip is read from rsstrings.
' IsExit switches the Save and Don't Save tooltips to their exit texts, so set it before the form
' is shown.
Option Explicit On
Option Strict On

Imports System.Windows.Forms

Public Class fAskSaveScan
    ''' <summary>
    ''' Read only in mFormSetLanguage during Load, so changing IsExit after the form appears leaves
    ''' the tooltips unchanged.
    ''' </summary>
    Private _ExitMode As Boolean = False

    Public Property IsExit() As Boolean
        Get
            Return _ExitMode
        End Get
        Set(ByVal value As Boolean)
            _ExitMode = value
        End Set
    End Property

    Private Sub mFormSetLanguage()

        Me.Text = rsstrings.GetString(Me.Name)
        lAskToSaveMessage.Text = rsstrings.GetString(lAskToSaveMessage.Name)
        btnCancel.Text = rsstrings.GetString("btnCancel")
        btnDoNotSave.Text = rsstrings.GetString("btnDoNotSave")
        btnSave.Text = rsstrings.GetString("btnSave")


        ' Only the Save and Don't Save tooltip keys differ between the two branches; the title and
        ' the Cancel tooltip are the same.
        If Not _ExitMode Then
            ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
            ToolTipOption.SetToolTip(btnSave, rsstrings.GetString("cTssSave"))
            ToolTipOption.SetToolTip(btnDoNotSave, rsstrings.GetString("cTssDoNotSave"))
            ToolTipOption.SetToolTip(btnCancel, rsstrings.GetString("cTssCancel"))
        Else
            ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
            ToolTipOption.SetToolTip(btnSave, rsstrings.GetString("cTssSaveExit"))
            ToolTipOption.SetToolTip(btnDoNotSave, rsstrings.GetString("cTssDoNotSaveExit"))
            ToolTipOption.SetToolTip(btnCancel, rsstrings.GetString("cTssCancel"))
        End If

    End Sub

    Private Sub fAskSaveScan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mFormSetLanguage()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' DialogResult is set before Close so a ShowDialog caller can tell the three choices
        ' apart.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub btnDoNotSave_Click(sender As Object, e As EventArgs) Handles btnDoNotSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
End Class
