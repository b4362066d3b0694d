<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAskSaveScan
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fAskSaveScan))
        Me.tlpAskSaveScan = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDoNotSave = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lAskToSaveMessage = New System.Windows.Forms.Label()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpAskSaveScan.SuspendLayout()
        Me.tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpAskSaveScan
        '
        Me.tlpAskSaveScan.ColumnCount = 1
        Me.tlpAskSaveScan.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAskSaveScan.Controls.Add(Me.tlpButtons, 0, 1)
        Me.tlpAskSaveScan.Controls.Add(Me.lAskToSaveMessage, 0, 0)
        Me.tlpAskSaveScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAskSaveScan.Location = New System.Drawing.Point(0, 0)
        Me.tlpAskSaveScan.Name = "tlpAskSaveScan"
        Me.tlpAskSaveScan.RowCount = 2
        Me.tlpAskSaveScan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAskSaveScan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.tlpAskSaveScan.Size = New System.Drawing.Size(359, 136)
        Me.tlpAskSaveScan.TabIndex = 0
        '
        'tlpButtons
        '
        Me.tlpButtons.ColumnCount = 5
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 91.0!))
        Me.tlpButtons.Controls.Add(Me.btnCancel, 4, 0)
        Me.tlpButtons.Controls.Add(Me.btnDoNotSave, 3, 0)
        Me.tlpButtons.Controls.Add(Me.btnSave, 2, 0)
        Me.tlpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpButtons.Location = New System.Drawing.Point(3, 101)
        Me.tlpButtons.Name = "tlpButtons"
        Me.tlpButtons.RowCount = 1
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.Size = New System.Drawing.Size(353, 32)
        Me.tlpButtons.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancel.Location = New System.Drawing.Point(265, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 26)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDoNotSave
        '
        Me.btnDoNotSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDoNotSave.Location = New System.Drawing.Point(145, 3)
        Me.btnDoNotSave.Name = "btnDoNotSave"
        Me.btnDoNotSave.Size = New System.Drawing.Size(114, 26)
        Me.btnDoNotSave.TabIndex = 1
        Me.btnDoNotSave.Text = "No Save"
        Me.btnDoNotSave.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSave.Location = New System.Drawing.Point(55, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 26)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lAskToSaveMessage
        '
        Me.lAskToSaveMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lAskToSaveMessage.Location = New System.Drawing.Point(3, 0)
        Me.lAskToSaveMessage.Name = "lAskToSaveMessage"
        Me.lAskToSaveMessage.Size = New System.Drawing.Size(353, 98)
        Me.lAskToSaveMessage.TabIndex = 1
        Me.lAskToSaveMessage.Text = "Label1"
        Me.lAskToSaveMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fAskSaveScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.tlpAskSaveScan)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fAskSaveScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fAskSaveScan"
        Me.tlpAskSaveScan.ResumeLayout(False)
        Me.tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpAskSaveScan As TableLayoutPanel
    Friend WithEvents tlpButtons As TableLayoutPanel
    Friend WithEvents lAskToSaveMessage As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnDoNotSave As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents ToolTipOption As ToolTip
End Class
