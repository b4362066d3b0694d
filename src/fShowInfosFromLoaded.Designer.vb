<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fShowInfosFromLoaded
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.grpPhisicFile = New System.Windows.Forms.GroupBox
    Me.lFileNameCreatedDetail = New System.Windows.Forms.Label
    Me.lFileNameSizeDetail = New System.Windows.Forms.Label
    Me.lFileNameDetail = New System.Windows.Forms.Label
    Me.lCreated = New System.Windows.Forms.Label
    Me.lSize = New System.Windows.Forms.Label
    Me.lFileName = New System.Windows.Forms.Label
    Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
    Me.grpDetails = New System.Windows.Forms.GroupBox
    Me.lOperatorFullNameDetail = New System.Windows.Forms.Label
    Me.lFinalCustomerDetail = New System.Windows.Forms.Label
    Me.lFinalCustomer = New System.Windows.Forms.Label
    Me.lOperatorFullName = New System.Windows.Forms.Label
    Me.btnExit = New System.Windows.Forms.Button
    Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
    Me.grpPhisicFile.SuspendLayout()
    Me.grpDetails.SuspendLayout()
    Me.SuspendLayout()
    '
    'grpPhisicFile
    '
    Me.grpPhisicFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpPhisicFile.Controls.Add(Me.lFileNameCreatedDetail)
    Me.grpPhisicFile.Controls.Add(Me.lFileNameSizeDetail)
    Me.grpPhisicFile.Controls.Add(Me.lFileNameDetail)
    Me.grpPhisicFile.Controls.Add(Me.lCreated)
    Me.grpPhisicFile.Controls.Add(Me.lSize)
    Me.grpPhisicFile.Controls.Add(Me.lFileName)
    Me.grpPhisicFile.Location = New System.Drawing.Point(12, 12)
    Me.grpPhisicFile.Name = "grpPhisicFile"
    Me.grpPhisicFile.Size = New System.Drawing.Size(548, 101)
    Me.grpPhisicFile.TabIndex = 0
    Me.grpPhisicFile.TabStop = False
    Me.grpPhisicFile.Text = "File details"
    '
    'lFileNameCreatedDetail
    '
    Me.lFileNameCreatedDetail.AutoSize = True
    Me.lFileNameCreatedDetail.Location = New System.Drawing.Point(120, 75)
    Me.lFileNameCreatedDetail.Name = "lFileNameCreatedDetail"
    Me.lFileNameCreatedDetail.Size = New System.Drawing.Size(0, 17)
    Me.lFileNameCreatedDetail.TabIndex = 5
    '
    'lFileNameSizeDetail
    '
    Me.lFileNameSizeDetail.AutoSize = True
    Me.lFileNameSizeDetail.Location = New System.Drawing.Point(120, 50)
    Me.lFileNameSizeDetail.Name = "lFileNameSizeDetail"
    Me.lFileNameSizeDetail.Size = New System.Drawing.Size(0, 17)
    Me.lFileNameSizeDetail.TabIndex = 4
    '
    'lFileNameDetail
    '
    Me.lFileNameDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lFileNameDetail.Location = New System.Drawing.Point(120, 25)
    Me.lFileNameDetail.Name = "lFileNameDetail"
    Me.lFileNameDetail.Size = New System.Drawing.Size(422, 17)
    Me.lFileNameDetail.TabIndex = 3
    '
    'lCreated
    '
    Me.lCreated.AutoSize = True
    Me.lCreated.Location = New System.Drawing.Point(20, 75)
    Me.lCreated.Name = "lCreated"
    Me.lCreated.Size = New System.Drawing.Size(82, 17)
    Me.lCreated.TabIndex = 2
    Me.lCreated.Text = "File created"
    '
    'lSize
    '
    Me.lSize.AutoSize = True
    Me.lSize.Location = New System.Drawing.Point(20, 50)
    Me.lSize.Name = "lSize"
    Me.lSize.Size = New System.Drawing.Size(59, 17)
    Me.lSize.TabIndex = 1
    Me.lSize.Text = "File size"
    '
    'lFileName
    '
    Me.lFileName.AutoSize = True
    Me.lFileName.Location = New System.Drawing.Point(20, 25)
    Me.lFileName.Name = "lFileName"
    Me.lFileName.Size = New System.Drawing.Size(69, 17)
    Me.lFileName.TabIndex = 0
    Me.lFileName.Text = "File name"
    '
    'BackgroundWorker1
    '
    '
    'grpDetails
    '
    Me.grpDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpDetails.Controls.Add(Me.lOperatorFullNameDetail)
    Me.grpDetails.Controls.Add(Me.lFinalCustomerDetail)
    Me.grpDetails.Controls.Add(Me.lFinalCustomer)
    Me.grpDetails.Controls.Add(Me.lOperatorFullName)
    Me.grpDetails.Location = New System.Drawing.Point(12, 119)
    Me.grpDetails.Name = "grpDetails"
    Me.grpDetails.Size = New System.Drawing.Size(548, 77)
    Me.grpDetails.TabIndex = 1
    Me.grpDetails.TabStop = False
    Me.grpDetails.Text = "Details"
    '
    'lOperatorFullNameDetail
    '
    Me.lOperatorFullNameDetail.AutoSize = True
    Me.lOperatorFullNameDetail.Location = New System.Drawing.Point(120, 25)
    Me.lOperatorFullNameDetail.Name = "lOperatorFullNameDetail"
    Me.lOperatorFullNameDetail.Size = New System.Drawing.Size(0, 17)
    Me.lOperatorFullNameDetail.TabIndex = 7
    '
    'lFinalCustomerDetail
    '
    Me.lFinalCustomerDetail.AutoSize = True
    Me.lFinalCustomerDetail.Location = New System.Drawing.Point(120, 50)
    Me.lFinalCustomerDetail.Name = "lFinalCustomerDetail"
    Me.lFinalCustomerDetail.Size = New System.Drawing.Size(0, 17)
    Me.lFinalCustomerDetail.TabIndex = 6
    '
    'lFinalCustomer
    '
    Me.lFinalCustomer.AutoSize = True
    Me.lFinalCustomer.Location = New System.Drawing.Point(20, 50)
    Me.lFinalCustomer.Name = "lFinalCustomer"
    Me.lFinalCustomer.Size = New System.Drawing.Size(68, 17)
    Me.lFinalCustomer.TabIndex = 1
    Me.lFinalCustomer.Text = "Customer"
    '
    'lOperatorFullName
    '
    Me.lOperatorFullName.AutoSize = True
    Me.lOperatorFullName.Location = New System.Drawing.Point(20, 25)
    Me.lOperatorFullName.Name = "lOperatorFullName"
    Me.lOperatorFullName.Size = New System.Drawing.Size(57, 17)
    Me.lOperatorFullName.TabIndex = 0
    Me.lOperatorFullName.Text = "Installer"
    '
    'btnExit
    '
    Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnExit.Location = New System.Drawing.Point(460, 212)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(100, 30)
    Me.btnExit.TabIndex = 2
    Me.btnExit.Text = "Exit"
    Me.btnExit.UseVisualStyleBackColor = True
    '
    'ToolTipOption
    '
    Me.ToolTipOption.IsBalloon = True
    Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
    '
    'fShowInfosFromLoaded
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.ClientSize = New System.Drawing.Size(572, 254)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.grpDetails)
    Me.Controls.Add(Me.grpPhisicFile)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "fShowInfosFromLoaded"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "fShowInfosFromLoaded"
    Me.grpPhisicFile.ResumeLayout(False)
    Me.grpPhisicFile.PerformLayout()
    Me.grpDetails.ResumeLayout(False)
    Me.grpDetails.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents grpPhisicFile As System.Windows.Forms.GroupBox
  Friend WithEvents lCreated As System.Windows.Forms.Label
  Friend WithEvents lSize As System.Windows.Forms.Label
  Friend WithEvents lFileName As System.Windows.Forms.Label
  Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
  Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
  Friend WithEvents lFileNameCreatedDetail As System.Windows.Forms.Label
  Friend WithEvents lFileNameSizeDetail As System.Windows.Forms.Label
  Friend WithEvents lFileNameDetail As System.Windows.Forms.Label
  Friend WithEvents lOperatorFullName As System.Windows.Forms.Label
  Friend WithEvents lFinalCustomer As System.Windows.Forms.Label
  Friend WithEvents lOperatorFullNameDetail As System.Windows.Forms.Label
  Friend WithEvents lFinalCustomerDetail As System.Windows.Forms.Label
  Friend WithEvents btnExit As System.Windows.Forms.Button
  Friend WithEvents ToolTipOption As System.Windows.Forms.ToolTip
End Class
