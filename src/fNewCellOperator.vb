''' <summary>
''' Dialog that asks the user to name a newly detected mobile operator and pick a color for it. The
''' caller sets mmcmnc before showing the form, and Load puts the localized captions in place and
''' displays that code. Choosing a color stores it and paints the color button with it. OK closes
''' the dialog only when the name is not empty and a non-white color is chosen; the caller then
''' reads ServiceOperator and color.
''' </summary>
Public Class fNewCellOperator
    Private mmcmncValue As Integer
    ''' <summary>
    ''' White doubles as the "no color chosen yet" marker that btnOk_Click rejects, so picking white
    ''' itself can never be accepted.
    ''' </summary>
    Private colorSelected As Drawing.Color = Color.White
    Property ServiceOperator() As String
        Get
            ServiceOperator = OperatorName
        End Get
        Set(ByVal Value As String)
            OperatorName = Value
        End Set
    End Property
    ''' <summary>
    ''' Receives the typed name only when OK is accepted; until then ServiceOperator returns
    ''' whatever the caller set, or an empty string.
    ''' </summary>
    Private OperatorName As String = ""
    Property mmcmnc() As Integer
        Get
            mmcmnc = mmcmncValue
        End Get
        Set(ByVal value As Integer)
            mmcmncValue = value
        End Set
    End Property
    Property color() As System.Drawing.Color
        Get
            color = colorSelected
        End Get
        Set(ByVal value As System.Drawing.Color)
            colorSelected = value
        End Set
    End Property
    Private Sub mFormSetLanguage()
        Me.Text = rsstrings.GetString(Me.Name)
        lNewServiceFound.Text = rsstrings.GetString("cNewService")
        lOperator.Text = rsstrings.GetString("lvOperator")
        btnCancel.Text = rsstrings.GetString("btnCancel")
        btnColor.Text = rsstrings.GetString("btnColor")
        btnOk.Text = rsstrings.GetString("btnOK")

        ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
        ToolTipOption.SetToolTip(lMCC, rsstrings.GetString("cTsslMCC"))
        ToolTipOption.SetToolTip(lOperator, rsstrings.GetString("cTsslOperator"))
        ToolTipOption.SetToolTip(btnColor, rsstrings.GetString("cTssBtnColor"))


    End Sub
    Private Sub fNewCellOperator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mFormSetLanguage()
        ' The text box is only written here and never read back, so editing it does not change
        ' mmcmnc.
        txMMCMNC.Text = mmcmncValue.ToString
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' On rejection the dialog stays open with its inputs intact so the user can correct them
        ' and press OK again.
        If txOperator.Text = "" Or colorSelected = Nothing Or colorSelected = Color.White Then
            MsgBox(rsstrings.GetString("cCannotAcceptOperator"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))

        Else
            OperatorName = txOperator.Text
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
        Dim myColorDialog As ColorDialog = Me.ColorDialog
        myColorDialog.AllowFullOpen = True
        myColorDialog.AnyColor = True
        If myColorDialog.ShowDialog() = DialogResult.OK Then
            colorSelected = myColorDialog.Color
            btnColor.ForeColor = HighContrastColor(colorSelected)
            ' The button's background previews the chosen color.
            btnColor.BackColor = colorSelected
        End If
    End Sub
End Class
