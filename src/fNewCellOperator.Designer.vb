<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNewCellOperator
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
    'Non modificarla mediante Progettazione codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fNewCellOperator))
        Me.grpAdvice = New System.Windows.Forms.GroupBox()
        Me.lNewServiceFound = New System.Windows.Forms.Label()
        Me.tlpNewOperator = New System.Windows.Forms.TableLayoutPanel()
        Me.grpParameters = New System.Windows.Forms.GroupBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.txOperator = New System.Windows.Forms.TextBox()
        Me.lOperator = New System.Windows.Forms.Label()
        Me.txMMCMNC = New System.Windows.Forms.TextBox()
        Me.lMCC = New System.Windows.Forms.Label()
        Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpAdvice.SuspendLayout()
        Me.tlpNewOperator.SuspendLayout()
        Me.grpParameters.SuspendLayout()
        Me.tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAdvice
        '
        Me.grpAdvice.Controls.Add(Me.lNewServiceFound)
        Me.grpAdvice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAdvice.Location = New System.Drawing.Point(3, 3)
        Me.grpAdvice.Name = "grpAdvice"
        Me.grpAdvice.Size = New System.Drawing.Size(365, 122)
        Me.grpAdvice.TabIndex = 0
        Me.grpAdvice.TabStop = False
        Me.grpAdvice.Text = "Advise"
        '
        'lNewServiceFound
        '
        Me.lNewServiceFound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lNewServiceFound.Location = New System.Drawing.Point(9, 30)
        Me.lNewServiceFound.Name = "lNewServiceFound"
        Me.lNewServiceFound.Size = New System.Drawing.Size(347, 78)
        Me.lNewServiceFound.TabIndex = 0
        Me.lNewServiceFound.Text = "A new service..."
        '
        'tlpNewOperator
        '
        Me.tlpNewOperator.ColumnCount = 1
        Me.tlpNewOperator.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNewOperator.Controls.Add(Me.grpAdvice, 0, 0)
        Me.tlpNewOperator.Controls.Add(Me.grpParameters, 0, 1)
        Me.tlpNewOperator.Controls.Add(Me.tlpButtons, 0, 2)
        Me.tlpNewOperator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNewOperator.Location = New System.Drawing.Point(0, 0)
        Me.tlpNewOperator.Name = "tlpNewOperator"
        Me.tlpNewOperator.RowCount = 3
        Me.tlpNewOperator.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 44.44444!))
        Me.tlpNewOperator.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.55556!))
        Me.tlpNewOperator.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpNewOperator.Size = New System.Drawing.Size(371, 325)
        Me.tlpNewOperator.TabIndex = 1
        '
        'grpParameters
        '
        Me.grpParameters.Controls.Add(Me.btnColor)
        Me.grpParameters.Controls.Add(Me.txOperator)
        Me.grpParameters.Controls.Add(Me.lOperator)
        Me.grpParameters.Controls.Add(Me.txMMCMNC)
        Me.grpParameters.Controls.Add(Me.lMCC)
        Me.grpParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpParameters.Location = New System.Drawing.Point(3, 131)
        Me.grpParameters.Name = "grpParameters"
        Me.grpParameters.Size = New System.Drawing.Size(365, 155)
        Me.grpParameters.TabIndex = 1
        Me.grpParameters.TabStop = False
        Me.grpParameters.Text = "Parameters"
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(92, 95)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(264, 30)
        Me.btnColor.TabIndex = 5
        Me.btnColor.Text = "&Color"
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'txOperator
        '
        Me.txOperator.Location = New System.Drawing.Point(92, 64)
        Me.txOperator.Name = "txOperator"
        Me.txOperator.Size = New System.Drawing.Size(264, 22)
        Me.txOperator.TabIndex = 3
        '
        'lOperator
        '
        Me.lOperator.AutoSize = True
        Me.lOperator.Location = New System.Drawing.Point(9, 67)
        Me.lOperator.Name = "lOperator"
        Me.lOperator.Size = New System.Drawing.Size(65, 17)
        Me.lOperator.TabIndex = 2
        Me.lOperator.Text = "Operator"
        '
        'txMMCMNC
        '
        Me.txMMCMNC.Location = New System.Drawing.Point(92, 34)
        Me.txMMCMNC.MaxLength = 5
        Me.txMMCMNC.Name = "txMMCMNC"
        Me.txMMCMNC.ReadOnly = True
        Me.txMMCMNC.Size = New System.Drawing.Size(70, 22)
        Me.txMMCMNC.TabIndex = 1
        Me.txMMCMNC.Text = "XXXXX"
        '
        'lMCC
        '
        Me.lMCC.AutoSize = True
        Me.lMCC.Location = New System.Drawing.Point(9, 37)
        Me.lMCC.Name = "lMCC"
        Me.lMCC.Size = New System.Drawing.Size(75, 17)
        Me.lMCC.TabIndex = 0
        Me.lMCC.Text = "MCC+MNC"
        '
        'tlpButtons
        '
        Me.tlpButtons.ColumnCount = 4
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpButtons.Controls.Add(Me.btnCancel, 3, 0)
        Me.tlpButtons.Controls.Add(Me.btnOk, 2, 0)
        Me.tlpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpButtons.Location = New System.Drawing.Point(3, 292)
        Me.tlpButtons.Name = "tlpButtons"
        Me.tlpButtons.RowCount = 1
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.Size = New System.Drawing.Size(365, 30)
        Me.tlpButtons.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancel.Location = New System.Drawing.Point(276, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 24)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOk.Location = New System.Drawing.Point(185, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(85, 24)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&Confirm"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'ColorDialog
        '
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fNewCellOperator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 325)
        Me.Controls.Add(Me.tlpNewOperator)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fNewCellOperator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fNewCellOperator"
        Me.grpAdvice.ResumeLayout(False)
        Me.tlpNewOperator.ResumeLayout(False)
        Me.grpParameters.ResumeLayout(False)
        Me.grpParameters.PerformLayout()
        Me.tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAdvice As GroupBox
    Friend WithEvents tlpNewOperator As TableLayoutPanel
    Friend WithEvents grpParameters As GroupBox
    Friend WithEvents tlpButtons As TableLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents lMCC As Label
    Friend WithEvents txMMCMNC As TextBox
    Friend WithEvents lNewServiceFound As Label
    Friend WithEvents txOperator As TextBox
    Friend WithEvents lOperator As Label
    Friend WithEvents btnColor As Button
    Friend WithEvents ColorDialog As ColorDialog
    Friend WithEvents ToolTipOption As ToolTip
End Class
