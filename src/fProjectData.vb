' Edits a set of customer contact fields held as one Base64 string in data64. The caller sets
' data64 before showing the form. On load, the labels are localized and the string is decoded into
' the text boxes. OK re-encodes the boxes, sets a status bit and closes with DialogResult.OK.
' Cancel closes without touching data64.
Imports System.Text

Public Class fProjectData
    Private encodedData As String

    Property data64 As String
        Get
            Return encodedData
        End Get
        Set(value As String)
            encodedData = value
        End Set
    End Property

    ''' <summary>
    ''' Joins eight text boxes with "|" in a fixed order, leaving an empty field between phone and
    ''' ZIP, so nine fields result. When every box is empty the joined text is eight pipes. It is
    ''' UTF-8 encoded, then Base64 encoded.
    ''' </summary>
    Private Function Code64() As String
        Dim sCoded As String = txAddress.Text & "|" & txCity.Text & "|" & txCompany.Text & "|" & txEmail.Text & "|" & txMore.Text & "|" & txName.Text & "|" & txPhone.Text & "|" & "|" & txZIP.Text

        Dim _ByteString As Byte() = ASCIIEncoding.UTF8.GetBytes(sCoded)

        Return System.Convert.ToBase64String(_ByteString)
    End Function

    Private Sub Decode64()
        ' data64 must hold a string produced by Code64, with at least nine pipe-separated fields,
        ' or decoding or the indexing below fails.
        Dim _Byte = System.Convert.FromBase64String(encodedData)

        Dim decodedText As String = System.Text.Encoding.UTF8.GetString(_Byte)

        Dim fields As List(Of String) = decodedText.Split("|"c).ToList

        txAddress.Text = fields(0)
        txCity.Text = fields(1)
        txCompany.Text = fields(2)
        txEmail.Text = fields(3)
        txMore.Text = fields(4)
        txName.Text = fields(5)
        txPhone.Text = fields(6)
        ' ZIP sits at index 8 because index 7 is the empty field Code64 writes.
        txZIP.Text = fields(8)

    End Sub
#Region "Language"

    Private Sub mProjectDataLanguage()

        grpProject.Text = rsstrings.GetString("grpProjectData")
        lCustAddress.Text = rsstrings.GetString("lCustomerAddress")
        lCustMore.Text = rsstrings.GetString("lCustomerMore")
        lCustName.Text = rsstrings.GetString("lCustomerName")

        Me.Text = rsstrings.GetString("fProjectName")
        btnOk.Text = rsstrings.GetString("btnOK")
        btnCancel.Text = rsstrings.GetString("btnCancel")

        ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
        Call ToolTipOption.SetToolTip(lCustName, rsstrings.GetString("cTssCustomerName"))
        Call ToolTipOption.SetToolTip(lCustAddress, rsstrings.GetString("cTssCustomerAddress"))
        Call ToolTipOption.SetToolTip(lCustMore, rsstrings.GetString("cTssCustomerMore"))

        Call ToolTipOption.SetToolTip(btnReset, rsstrings.GetString("cTssBtnReset"))
    End Sub

#End Region

    Private Sub fProjectData_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call mProjectDataLanguage()

        Call Decode64()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Bit1 is set only on OK, and the result is narrowed back to a Byte for storage.
        Config.SoftwareStatus = CByte(SetBitOn(Config.SoftwareStatus, BitMode.Bit1))

        encodedData = Code64()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#Region "Toolbar"

    ''' <summary>
    ''' Clears only the boxes; data64 keeps its old value unless OK is then pressed.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        txName.Text = ""
        txCity.Text = ""
        txCompany.Text = ""
        txZIP.Text = ""
        txAddress.Text = ""
        txPhone.Text = ""
        txEmail.Text = ""
        txMore.Text = ""
    End Sub

#End Region

End Class
