<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProjectData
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
        Me.grpProject = New System.Windows.Forms.GroupBox()
        Me.txMore = New System.Windows.Forms.TextBox()
        Me.txPhone = New System.Windows.Forms.TextBox()
        Me.txEmail = New System.Windows.Forms.TextBox()
        Me.txCity = New System.Windows.Forms.TextBox()
        Me.txZIP = New System.Windows.Forms.TextBox()
        Me.txAddress = New System.Windows.Forms.TextBox()
        Me.txCompany = New System.Windows.Forms.TextBox()
        Me.txName = New System.Windows.Forms.TextBox()
        Me.lCustMore = New System.Windows.Forms.Label()
        Me.lCustAddress = New System.Windows.Forms.Label()
        Me.lCustName = New System.Windows.Forms.Label()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpProject.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProject
        '
        Me.grpProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpProject.Controls.Add(Me.txMore)
        Me.grpProject.Controls.Add(Me.txPhone)
        Me.grpProject.Controls.Add(Me.txEmail)
        Me.grpProject.Controls.Add(Me.txCity)
        Me.grpProject.Controls.Add(Me.txZIP)
        Me.grpProject.Controls.Add(Me.txAddress)
        Me.grpProject.Controls.Add(Me.txCompany)
        Me.grpProject.Controls.Add(Me.txName)
        Me.grpProject.Controls.Add(Me.lCustMore)
        Me.grpProject.Controls.Add(Me.lCustAddress)
        Me.grpProject.Controls.Add(Me.lCustName)
        Me.grpProject.Location = New System.Drawing.Point(3, 3)
        Me.grpProject.Name = "grpProject"
        Me.grpProject.Size = New System.Drawing.Size(498, 217)
        Me.grpProject.TabIndex = 0
        Me.grpProject.TabStop = False
        Me.grpProject.Text = "CustomerData"
        '
        'txMore
        '
        Me.txMore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txMore.Location = New System.Drawing.Point(118, 80)
        Me.txMore.Multiline = True
        Me.txMore.Name = "txMore"
        Me.txMore.Size = New System.Drawing.Size(356, 122)
        Me.txMore.TabIndex = 9
        '
        'txPhone
        '
        Me.txPhone.Location = New System.Drawing.Point(54, 116)
        Me.txPhone.Name = "txPhone"
        Me.txPhone.Size = New System.Drawing.Size(49, 22)
        Me.txPhone.TabIndex = 7
        Me.txPhone.Visible = False
        '
        'txEmail
        '
        Me.txEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txEmail.Location = New System.Drawing.Point(6, 144)
        Me.txEmail.Name = "txEmail"
        Me.txEmail.Size = New System.Drawing.Size(55, 22)
        Me.txEmail.TabIndex = 8
        Me.txEmail.Visible = False
        '
        'txCity
        '
        Me.txCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txCity.Location = New System.Drawing.Point(53, 182)
        Me.txCity.Name = "txCity"
        Me.txCity.Size = New System.Drawing.Size(43, 22)
        Me.txCity.TabIndex = 6
        Me.txCity.Visible = False
        '
        'txZIP
        '
        Me.txZIP.Location = New System.Drawing.Point(6, 182)
        Me.txZIP.Name = "txZIP"
        Me.txZIP.Size = New System.Drawing.Size(41, 22)
        Me.txZIP.TabIndex = 5
        Me.txZIP.Visible = False
        '
        'txAddress
        '
        Me.txAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txAddress.Location = New System.Drawing.Point(119, 52)
        Me.txAddress.Name = "txAddress"
        Me.txAddress.Size = New System.Drawing.Size(357, 22)
        Me.txAddress.TabIndex = 4
        '
        'txCompany
        '
        Me.txCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txCompany.Location = New System.Drawing.Point(6, 116)
        Me.txCompany.Name = "txCompany"
        Me.txCompany.Size = New System.Drawing.Size(42, 22)
        Me.txCompany.TabIndex = 3
        Me.txCompany.Visible = False
        '
        'txName
        '
        Me.txName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txName.Location = New System.Drawing.Point(119, 22)
        Me.txName.Name = "txName"
        Me.txName.Size = New System.Drawing.Size(357, 22)
        Me.txName.TabIndex = 1
        '
        'lCustMore
        '
        Me.lCustMore.AutoSize = True
        Me.lCustMore.Location = New System.Drawing.Point(21, 87)
        Me.lCustMore.Name = "lCustMore"
        Me.lCustMore.Size = New System.Drawing.Size(40, 17)
        Me.lCustMore.TabIndex = 27
        Me.lCustMore.Text = "More"
        '
        'lCustAddress
        '
        Me.lCustAddress.AutoSize = True
        Me.lCustAddress.Location = New System.Drawing.Point(21, 55)
        Me.lCustAddress.Name = "lCustAddress"
        Me.lCustAddress.Size = New System.Drawing.Size(60, 17)
        Me.lCustAddress.TabIndex = 24
        Me.lCustAddress.Text = "Address"
        '
        'lCustName
        '
        Me.lCustName.AutoSize = True
        Me.lCustName.Location = New System.Drawing.Point(21, 24)
        Me.lCustName.Name = "lCustName"
        Me.lCustName.Size = New System.Drawing.Size(43, 17)
        Me.lCustName.TabIndex = 21
        Me.lCustName.Text = "name"
        '
        'tlpMain
        '
        Me.tlpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpMain.Controls.Add(Me.grpProject, 0, 0)
        Me.tlpMain.Controls.Add(Me.tlpButtons, 1, 0)
        Me.tlpMain.Location = New System.Drawing.Point(12, 12)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(604, 223)
        Me.tlpMain.TabIndex = 1
        '
        'tlpButtons
        '
        Me.tlpButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpButtons.ColumnCount = 1
        Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.Controls.Add(Me.btnOk, 0, 3)
        Me.tlpButtons.Controls.Add(Me.btnCancel, 0, 4)
        Me.tlpButtons.Controls.Add(Me.btnReset, 0, 1)
        Me.tlpButtons.Location = New System.Drawing.Point(507, 3)
        Me.tlpButtons.Name = "tlpButtons"
        Me.tlpButtons.RowCount = 5
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpButtons.Size = New System.Drawing.Size(94, 217)
        Me.tlpButtons.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(3, 156)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 26)
        Me.btnOk.TabIndex = 11
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(3, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 26)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Location = New System.Drawing.Point(3, 92)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(88, 26)
        Me.btnReset.TabIndex = 10
        Me.btnReset.Text = "&Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fProjectData
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 247)
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fProjectData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CustomerData"
        Me.grpProject.ResumeLayout(False)
        Me.grpProject.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProject As System.Windows.Forms.GroupBox
    Friend WithEvents txMore As System.Windows.Forms.TextBox
    Friend WithEvents txPhone As System.Windows.Forms.TextBox
    Friend WithEvents txEmail As System.Windows.Forms.TextBox
    Friend WithEvents txCity As System.Windows.Forms.TextBox
    Friend WithEvents txZIP As System.Windows.Forms.TextBox
    Friend WithEvents txAddress As System.Windows.Forms.TextBox
    Friend WithEvents txCompany As System.Windows.Forms.TextBox
    Friend WithEvents txName As System.Windows.Forms.TextBox
    Friend WithEvents lCustMore As System.Windows.Forms.Label
    Friend WithEvents lCustAddress As System.Windows.Forms.Label
    Friend WithEvents lCustName As System.Windows.Forms.Label
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents ToolTipOption As System.Windows.Forms.ToolTip
End Class
