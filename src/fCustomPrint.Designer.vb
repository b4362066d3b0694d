<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomPrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tlpMainPrinter = New System.Windows.Forms.TableLayoutPanel()
        Me.grpPrinter = New System.Windows.Forms.GroupBox()
        Me.lTypeDescription = New System.Windows.Forms.Label()
        Me.lStatusDescription = New System.Windows.Forms.Label()
        Me.cmbPrinterList = New System.Windows.Forms.ComboBox()
        Me.btnPrinterProperty = New System.Windows.Forms.Button()
        Me.lTypePrinter = New System.Windows.Forms.Label()
        Me.lStatusPrinter = New System.Windows.Forms.Label()
        Me.lPrinterName = New System.Windows.Forms.Label()
        Me.tlpDualPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.grpOptionsPrint = New System.Windows.Forms.GroupBox()
        Me.rbFullPage = New System.Windows.Forms.RadioButton()
        Me.rbSamePageGraphicAndData = New System.Windows.Forms.RadioButton()
        Me.rbSimple = New System.Windows.Forms.RadioButton()
        Me.chkAvoidPrintEmptyData = New System.Windows.Forms.CheckBox()
        Me.grpOtherOptionsPrinter = New System.Windows.Forms.GroupBox()
        Me.udCopies = New System.Windows.Forms.NumericUpDown()
        Me.chkMakeFolder = New System.Windows.Forms.CheckBox()
        Me.lCopyPrinter = New System.Windows.Forms.Label()
        Me.FoldPicture = New System.Windows.Forms.PictureBox()
        Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.prtDoc = New System.Drawing.Printing.PrintDocument()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpMainPrinter.SuspendLayout()
        Me.grpPrinter.SuspendLayout()
        Me.tlpDualPanel.SuspendLayout()
        Me.grpOptionsPrint.SuspendLayout()
        Me.grpOtherOptionsPrinter.SuspendLayout()
        CType(Me.udCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FoldPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMainPrinter
        '
        Me.tlpMainPrinter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMainPrinter.ColumnCount = 1
        Me.tlpMainPrinter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMainPrinter.Controls.Add(Me.grpPrinter, 0, 0)
        Me.tlpMainPrinter.Controls.Add(Me.tlpDualPanel, 0, 1)
        Me.tlpMainPrinter.Controls.Add(Me.tlpButtons, 0, 2)
        Me.tlpMainPrinter.Location = New System.Drawing.Point(12, 12)
        Me.tlpMainPrinter.Name = "tlpMainPrinter"
        Me.tlpMainPrinter.RowCount = 3
        Me.tlpMainPrinter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.tlpMainPrinter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMainPrinter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpMainPrinter.Size = New System.Drawing.Size(558, 346)
        Me.tlpMainPrinter.TabIndex = 0
        '
        'grpPrinter
        '
        Me.grpPrinter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPrinter.Controls.Add(Me.lTypeDescription)
        Me.grpPrinter.Controls.Add(Me.lStatusDescription)
        Me.grpPrinter.Controls.Add(Me.cmbPrinterList)
        Me.grpPrinter.Controls.Add(Me.btnPrinterProperty)
        Me.grpPrinter.Controls.Add(Me.lTypePrinter)
        Me.grpPrinter.Controls.Add(Me.lStatusPrinter)
        Me.grpPrinter.Controls.Add(Me.lPrinterName)
        Me.grpPrinter.Location = New System.Drawing.Point(3, 3)
        Me.grpPrinter.Name = "grpPrinter"
        Me.grpPrinter.Size = New System.Drawing.Size(552, 134)
        Me.grpPrinter.TabIndex = 0
        Me.grpPrinter.TabStop = False
        Me.grpPrinter.Text = "grpPrinter"
        '
        'lTypeDescription
        '
        Me.lTypeDescription.Location = New System.Drawing.Point(109, 93)
        Me.lTypeDescription.Name = "lTypeDescription"
        Me.lTypeDescription.Size = New System.Drawing.Size(310, 23)
        Me.lTypeDescription.TabIndex = 6
        Me.lTypeDescription.Text = "Label2"
        '
        'lStatusDescription
        '
        Me.lStatusDescription.Location = New System.Drawing.Point(109, 64)
        Me.lStatusDescription.Name = "lStatusDescription"
        Me.lStatusDescription.Size = New System.Drawing.Size(310, 23)
        Me.lStatusDescription.TabIndex = 5
        Me.lStatusDescription.Text = "Label description"
        '
        'cmbPrinterList
        '
        Me.cmbPrinterList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPrinterList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinterList.FormattingEnabled = True
        Me.cmbPrinterList.Location = New System.Drawing.Point(112, 29)
        Me.cmbPrinterList.Name = "cmbPrinterList"
        Me.cmbPrinterList.Size = New System.Drawing.Size(326, 24)
        Me.cmbPrinterList.TabIndex = 4
        '
        'btnPrinterProperty
        '
        Me.btnPrinterProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrinterProperty.Location = New System.Drawing.Point(444, 29)
        Me.btnPrinterProperty.Name = "btnPrinterProperty"
        Me.btnPrinterProperty.Size = New System.Drawing.Size(102, 25)
        Me.btnPrinterProperty.TabIndex = 3
        Me.btnPrinterProperty.Text = "&Propertiers"
        Me.btnPrinterProperty.UseVisualStyleBackColor = True
        '
        'lTypePrinter
        '
        Me.lTypePrinter.AutoSize = True
        Me.lTypePrinter.Location = New System.Drawing.Point(20, 93)
        Me.lTypePrinter.Name = "lTypePrinter"
        Me.lTypePrinter.Size = New System.Drawing.Size(44, 17)
        Me.lTypePrinter.TabIndex = 2
        Me.lTypePrinter.Text = "Type:"
        '
        'lStatusPrinter
        '
        Me.lStatusPrinter.AutoSize = True
        Me.lStatusPrinter.Location = New System.Drawing.Point(20, 64)
        Me.lStatusPrinter.Name = "lStatusPrinter"
        Me.lStatusPrinter.Size = New System.Drawing.Size(52, 17)
        Me.lStatusPrinter.TabIndex = 1
        Me.lStatusPrinter.Text = "Status:"
        '
        'lPrinterName
        '
        Me.lPrinterName.AutoSize = True
        Me.lPrinterName.Location = New System.Drawing.Point(20, 32)
        Me.lPrinterName.Name = "lPrinterName"
        Me.lPrinterName.Size = New System.Drawing.Size(54, 17)
        Me.lPrinterName.TabIndex = 0
        Me.lPrinterName.Text = "Printer:"
        '
        'tlpDualPanel
        '
        Me.tlpDualPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpDualPanel.ColumnCount = 2
        Me.tlpDualPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDualPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDualPanel.Controls.Add(Me.grpOptionsPrint, 0, 0)
        Me.tlpDualPanel.Controls.Add(Me.grpOtherOptionsPrinter, 1, 0)
        Me.tlpDualPanel.Location = New System.Drawing.Point(3, 143)
        Me.tlpDualPanel.Name = "tlpDualPanel"
        Me.tlpDualPanel.RowCount = 1
        Me.tlpDualPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDualPanel.Size = New System.Drawing.Size(552, 160)
        Me.tlpDualPanel.TabIndex = 1
        '
        'grpOptionsPrint
        '
        Me.grpOptionsPrint.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptionsPrint.Controls.Add(Me.rbFullPage)
        Me.grpOptionsPrint.Controls.Add(Me.rbSamePageGraphicAndData)
        Me.grpOptionsPrint.Controls.Add(Me.rbSimple)
        Me.grpOptionsPrint.Controls.Add(Me.chkAvoidPrintEmptyData)
        Me.grpOptionsPrint.Location = New System.Drawing.Point(3, 3)
        Me.grpOptionsPrint.Name = "grpOptionsPrint"
        Me.grpOptionsPrint.Size = New System.Drawing.Size(270, 154)
        Me.grpOptionsPrint.TabIndex = 0
        Me.grpOptionsPrint.TabStop = False
        Me.grpOptionsPrint.Text = "Options"
        '
        'rbFullPage
        '
        Me.rbFullPage.AutoSize = True
        Me.rbFullPage.Location = New System.Drawing.Point(20, 91)
        Me.rbFullPage.Name = "rbFullPage"
        Me.rbFullPage.Size = New System.Drawing.Size(113, 21)
        Me.rbFullPage.TabIndex = 5
        Me.rbFullPage.TabStop = True
        Me.rbFullPage.Text = "Pagina Piena"
        Me.rbFullPage.UseVisualStyleBackColor = True
        '
        'rbSamePageGraphicAndData
        '
        Me.rbSamePageGraphicAndData.AutoSize = True
        Me.rbSamePageGraphicAndData.Location = New System.Drawing.Point(20, 64)
        Me.rbSamePageGraphicAndData.Name = "rbSamePageGraphicAndData"
        Me.rbSamePageGraphicAndData.Size = New System.Drawing.Size(125, 21)
        Me.rbSamePageGraphicAndData.TabIndex = 4
        Me.rbSamePageGraphicAndData.TabStop = True
        Me.rbSamePageGraphicAndData.Text = "Grafica+tabella"
        Me.rbSamePageGraphicAndData.UseVisualStyleBackColor = True
        '
        'rbSimple
        '
        Me.rbSimple.AutoSize = True
        Me.rbSimple.Location = New System.Drawing.Point(20, 39)
        Me.rbSimple.Name = "rbSimple"
        Me.rbSimple.Size = New System.Drawing.Size(86, 21)
        Me.rbSimple.TabIndex = 3
        Me.rbSimple.TabStop = True
        Me.rbSimple.Text = "Semplice"
        Me.rbSimple.UseVisualStyleBackColor = True
        '
        'chkAvoidPrintEmptyData
        '
        Me.chkAvoidPrintEmptyData.AutoSize = True
        Me.chkAvoidPrintEmptyData.Enabled = False
        Me.chkAvoidPrintEmptyData.Location = New System.Drawing.Point(20, 119)
        Me.chkAvoidPrintEmptyData.Name = "chkAvoidPrintEmptyData"
        Me.chkAvoidPrintEmptyData.Size = New System.Drawing.Size(194, 21)
        Me.chkAvoidPrintEmptyData.TabIndex = 2
        Me.chkAvoidPrintEmptyData.Text = "Evita stampa banda vuota"
        Me.chkAvoidPrintEmptyData.UseVisualStyleBackColor = True
        '
        'grpOtherOptionsPrinter
        '
        Me.grpOtherOptionsPrinter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOtherOptionsPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.grpOtherOptionsPrinter.Controls.Add(Me.udCopies)
        Me.grpOtherOptionsPrinter.Controls.Add(Me.chkMakeFolder)
        Me.grpOtherOptionsPrinter.Controls.Add(Me.lCopyPrinter)
        Me.grpOtherOptionsPrinter.Controls.Add(Me.FoldPicture)
        Me.grpOtherOptionsPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpOtherOptionsPrinter.Location = New System.Drawing.Point(279, 3)
        Me.grpOtherOptionsPrinter.Name = "grpOtherOptionsPrinter"
        Me.grpOtherOptionsPrinter.Size = New System.Drawing.Size(270, 154)
        Me.grpOtherOptionsPrinter.TabIndex = 1
        Me.grpOtherOptionsPrinter.TabStop = False
        Me.grpOtherOptionsPrinter.Text = "Other Options"
        '
        'udCopies
        '
        Me.udCopies.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udCopies.Location = New System.Drawing.Point(165, 37)
        Me.udCopies.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udCopies.Name = "udCopies"
        Me.udCopies.Size = New System.Drawing.Size(77, 22)
        Me.udCopies.TabIndex = 3
        Me.udCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkMakeFolder
        '
        Me.chkMakeFolder.AutoSize = True
        Me.chkMakeFolder.Location = New System.Drawing.Point(165, 92)
        Me.chkMakeFolder.Name = "chkMakeFolder"
        Me.chkMakeFolder.Size = New System.Drawing.Size(77, 21)
        Me.chkMakeFolder.TabIndex = 2
        Me.chkMakeFolder.Text = "Folders"
        Me.chkMakeFolder.UseVisualStyleBackColor = True
        '
        'lCopyPrinter
        '
        Me.lCopyPrinter.AutoSize = True
        Me.lCopyPrinter.Location = New System.Drawing.Point(30, 39)
        Me.lCopyPrinter.Name = "lCopyPrinter"
        Me.lCopyPrinter.Size = New System.Drawing.Size(92, 17)
        Me.lCopyPrinter.TabIndex = 1
        Me.lCopyPrinter.Text = "Copy number"
        '
        'FoldPicture
        '
        Me.FoldPicture.Image = My.Resources.Resources.MakeUnfolder
        Me.FoldPicture.Location = New System.Drawing.Point(33, 65)
        Me.FoldPicture.Name = "FoldPicture"
        Me.FoldPicture.Size = New System.Drawing.Size(108, 75)
        Me.FoldPicture.TabIndex = 0
        Me.FoldPicture.TabStop = False
        '
        'tlpButtons
        '
        Me.tlpButtons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpButtons.ColumnCount = 3
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpButtons.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpButtons.Controls.Add(Me.btnPrint, 1, 0)
        Me.tlpButtons.Location = New System.Drawing.Point(3, 309)
        Me.tlpButtons.Name = "tlpButtons"
        Me.tlpButtons.RowCount = 1
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.Size = New System.Drawing.Size(552, 34)
        Me.tlpButtons.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(435, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(114, 28)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(315, 3)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(114, 28)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'prtDoc
        '
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fCustomPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 370)
        Me.Controls.Add(Me.tlpMainPrinter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fCustomPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fCustomrPrint"
        Me.tlpMainPrinter.ResumeLayout(False)
        Me.grpPrinter.ResumeLayout(False)
        Me.grpPrinter.PerformLayout()
        Me.tlpDualPanel.ResumeLayout(False)
        Me.grpOptionsPrint.ResumeLayout(False)
        Me.grpOptionsPrint.PerformLayout()
        Me.grpOtherOptionsPrinter.ResumeLayout(False)
        Me.grpOtherOptionsPrinter.PerformLayout()
        CType(Me.udCopies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FoldPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMainPrinter As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents lTypePrinter As System.Windows.Forms.Label
    Friend WithEvents lStatusPrinter As System.Windows.Forms.Label
    Friend WithEvents lPrinterName As System.Windows.Forms.Label
    Friend WithEvents cmbPrinterList As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrinterProperty As System.Windows.Forms.Button
    Friend WithEvents lTypeDescription As System.Windows.Forms.Label
    Friend WithEvents lStatusDescription As System.Windows.Forms.Label
    Friend WithEvents tlpDualPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpOptionsPrint As System.Windows.Forms.GroupBox
    Friend WithEvents chkAvoidPrintEmptyData As System.Windows.Forms.CheckBox
    Friend WithEvents grpOtherOptionsPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents FoldPicture As System.Windows.Forms.PictureBox
    Friend WithEvents lCopyPrinter As System.Windows.Forms.Label
    Friend WithEvents chkMakeFolder As System.Windows.Forms.CheckBox
    Friend WithEvents tlpButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents udCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents prtDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents rbFullPage As System.Windows.Forms.RadioButton
    Friend WithEvents rbSamePageGraphicAndData As System.Windows.Forms.RadioButton
    Friend WithEvents rbSimple As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTipOption As System.Windows.Forms.ToolTip
End Class
