' A dialog that shows a scan prompt built from the caller's data row and records whether to scan
' one frequency or a whole band. The caller sets row, and optionally EnableBand, before the form
' loads, because Load reads both. Once the dialog closes with DialogResult.OK, Result holds the
' chosen dialogResultEx value.
Imports System.Resources

Public Class fScan
    ''' <summary>
    ''' Load reads items 8 and 10 of this row, and treats item 10 as a numeric frequency.
    ''' </summary>
    Private barRow As DataRow
    Private selection As Integer
    ''' <summary>
    ''' Stays False unless the caller sets EnableBand before Load, so the band option starts
    ''' disabled.
    ''' </summary>
    Private SetAlsoBandMode As Boolean = False

    Public Property row As DataRow
        Get
            Return barRow
        End Get
        Set(ByVal value As DataRow)
            Me.barRow = value
        End Set
    End Property

    Public Property EnableBand As Boolean
        Get
            Return SetAlsoBandMode
        End Get
        Set(value As Boolean)
            SetAlsoBandMode = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a dialogResultEx value only after a make button is clicked; otherwise it keeps the
    ''' Integer default of zero.
    ''' </summary>
    Public ReadOnly Property Result As Integer
        Get
            Return selection
        End Get

    End Property

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        Me.Text = rsStrings.GetString("cfScan")
        btnCancelScan.Text = rsStrings.GetString("cfScan_btnCancel")
        btnMakeScanFreq.Text = rsStrings.GetString("cfScan_btnMakeFrequency")
        btnMakeScanBand.Text = rsStrings.GetString("cfScan_btnMakeScanBand")
        ToolTipOption.ToolTipTitle = rsStrings.GetString("cTpWhatsIs")
        ToolTipOption.SetToolTip(btnMakeScanBand, rsStrings.GetString("cTssBtnMakeScanBand"))
        ToolTipOption.SetToolTip(btnMakeScanFreq, rsStrings.GetString("cTssBtnMakeScanFreq"))
        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub fScan_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A Nothing row, a missing item or a non-numeric item 10 ends up here, and the message
        ' label then shows "No data".
        Try
            lScanMessage.Text = String.Format(rsStrings.GetString("cfScan_lScanMessage"), barRow.Item(8), barRow.Item(10))
            lDescriptionScanBand.Text = String.Format(rsStrings.GetString("cfScan_AllBand"), ReturnBandFromFrequency(CDbl(barRow.Item(10))))
            lDescriptionScanFrequency.Text = String.Format(rsStrings.GetString("cfScan_OnlyOneFrequency"), barRow.Item(10))
        Catch ex As Exception
            lScanMessage.Text = "No data"
        End Try
        ' Runs whether or not the labels were filled.
        If SetAlsoBandMode = True Then
            btnMakeScanBand.Enabled = True
            lDescriptionScanBand.Enabled = True
        Else
            btnMakeScanBand.Enabled = False
            lDescriptionScanBand.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Leaves selection unchanged, so callers should check DialogResult before reading Result.
    ''' </summary>
    Private Sub btnCancelScan_Click(sender As Object, e As EventArgs) Handles btnCancelScan.Click
        Me.Close()
    End Sub

    Private Sub btnMakeScanFreq_Click(sender As Object, e As EventArgs) Handles btnMakeScanFreq.Click
        selection = dialogResultEx.SingleFreq
        ' Set before Close so the caller sees OK rather than the cancel result.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnMakeScanBand_Click(sender As Object, e As EventArgs) Handles btnMakeScanBand.Click
        selection = dialogResultEx.FullBand
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
