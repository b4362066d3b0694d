<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fScan
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla utilizzando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fScan))
        Me.lScanMessage = New System.Windows.Forms.Label()
        Me.btnMakeScanFreq = New System.Windows.Forms.Button()
        Me.btnCancelScan = New System.Windows.Forms.Button()
        Me.tlpMessage = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpChoices = New System.Windows.Forms.TableLayoutPanel()
        Me.lDescriptionScanBand = New System.Windows.Forms.Label()
        Me.lDescriptionScanFrequency = New System.Windows.Forms.Label()
        Me.btnMakeScanBand = New System.Windows.Forms.Button()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpMessage.SuspendLayout()
        Me.tlpChoices.SuspendLayout()
        Me.SuspendLayout()
        '
        'lScanMessage
        '
        Me.lScanMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lScanMessage.Location = New System.Drawing.Point(3, 0)
        Me.lScanMessage.Name = "lScanMessage"
        Me.lScanMessage.Size = New System.Drawing.Size(454, 109)
        Me.lScanMessage.TabIndex = 0
        Me.lScanMessage.Text = "Scan Message"
        Me.lScanMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMakeScanFreq
        '
        Me.btnMakeScanFreq.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMakeScanFreq.Location = New System.Drawing.Point(3, 39)
        Me.btnMakeScanFreq.Name = "btnMakeScanFreq"
        Me.btnMakeScanFreq.Size = New System.Drawing.Size(96, 30)
        Me.btnMakeScanFreq.TabIndex = 1
        Me.btnMakeScanFreq.Text = "&Frequency"
        Me.btnMakeScanFreq.UseVisualStyleBackColor = True
        '
        'btnCancelScan
        '
        Me.btnCancelScan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelScan.Location = New System.Drawing.Point(357, 227)
        Me.btnCancelScan.Name = "btnCancelScan"
        Me.btnCancelScan.Size = New System.Drawing.Size(100, 27)
        Me.btnCancelScan.TabIndex = 2
        Me.btnCancelScan.Text = "&Cancel"
        Me.btnCancelScan.UseVisualStyleBackColor = True
        '
        'tlpMessage
        '
        Me.tlpMessage.ColumnCount = 1
        Me.tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMessage.Controls.Add(Me.btnCancelScan, 0, 2)
        Me.tlpMessage.Controls.Add(Me.tlpChoices, 0, 1)
        Me.tlpMessage.Controls.Add(Me.lScanMessage, 0, 0)
        Me.tlpMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMessage.Location = New System.Drawing.Point(0, 0)
        Me.tlpMessage.Name = "tlpMessage"
        Me.tlpMessage.RowCount = 3
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.tlpMessage.Size = New System.Drawing.Size(460, 257)
        Me.tlpMessage.TabIndex = 3
        '
        'tlpChoices
        '
        Me.tlpChoices.ColumnCount = 2
        Me.tlpChoices.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.67206!))
        Me.tlpChoices.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.32793!))
        Me.tlpChoices.Controls.Add(Me.lDescriptionScanBand, 1, 2)
        Me.tlpChoices.Controls.Add(Me.lDescriptionScanFrequency, 1, 1)
        Me.tlpChoices.Controls.Add(Me.btnMakeScanBand, 0, 2)
        Me.tlpChoices.Controls.Add(Me.btnMakeScanFreq, 0, 1)
        Me.tlpChoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpChoices.Location = New System.Drawing.Point(3, 112)
        Me.tlpChoices.Name = "tlpChoices"
        Me.tlpChoices.RowCount = 3
        Me.tlpChoices.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpChoices.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpChoices.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpChoices.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpChoices.Size = New System.Drawing.Size(454, 109)
        Me.tlpChoices.TabIndex = 3
        '
        'lDescriptionScanBand
        '
        Me.lDescriptionScanBand.AutoSize = True
        Me.lDescriptionScanBand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lDescriptionScanBand.Location = New System.Drawing.Point(105, 72)
        Me.lDescriptionScanBand.Name = "lDescriptionScanBand"
        Me.lDescriptionScanBand.Size = New System.Drawing.Size(346, 37)
        Me.lDescriptionScanBand.TabIndex = 7
        Me.lDescriptionScanBand.Text = "Label1"
        Me.lDescriptionScanBand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lDescriptionScanFrequency
        '
        Me.lDescriptionScanFrequency.AutoSize = True
        Me.lDescriptionScanFrequency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lDescriptionScanFrequency.Location = New System.Drawing.Point(105, 36)
        Me.lDescriptionScanFrequency.Name = "lDescriptionScanFrequency"
        Me.lDescriptionScanFrequency.Size = New System.Drawing.Size(346, 36)
        Me.lDescriptionScanFrequency.TabIndex = 6
        Me.lDescriptionScanFrequency.Text = "Label1"
        Me.lDescriptionScanFrequency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMakeScanBand
        '
        Me.btnMakeScanBand.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMakeScanBand.Location = New System.Drawing.Point(3, 75)
        Me.btnMakeScanBand.Name = "btnMakeScanBand"
        Me.btnMakeScanBand.Size = New System.Drawing.Size(96, 31)
        Me.btnMakeScanBand.TabIndex = 4
        Me.btnMakeScanBand.Text = "&Band"
        Me.btnMakeScanBand.UseVisualStyleBackColor = True
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 257)
        Me.Controls.Add(Me.tlpMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fScan"
        Me.tlpMessage.ResumeLayout(False)
        Me.tlpChoices.ResumeLayout(False)
        Me.tlpChoices.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lScanMessage As Label
    Friend WithEvents btnMakeScanFreq As Button
    Friend WithEvents btnCancelScan As Button
    Friend WithEvents tlpMessage As TableLayoutPanel
    Friend WithEvents btnMakeScanBand As Button
    Friend WithEvents tlpChoices As TableLayoutPanel
    Friend WithEvents lDescriptionScanBand As Label
    Friend WithEvents lDescriptionScanFrequency As Label
    Friend WithEvents ToolTipOption As ToolTip
End Class
