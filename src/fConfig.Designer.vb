<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fConfig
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tabContainer = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.chkShowInfoDataLoaded = New System.Windows.Forms.CheckBox()
        Me.chkShowDebugData = New System.Windows.Forms.CheckBox()
        Me.chkAutoAskUpdate = New System.Windows.Forms.CheckBox()
        Me.chkContextHelp = New System.Windows.Forms.CheckBox()
        Me.btnFolderSearch = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.lAuthCode = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.lStorePath = New System.Windows.Forms.Label()
        Me.lLanguage = New System.Windows.Forms.Label()
        Me.tabAestetical = New System.Windows.Forms.TabPage()
        Me.lRappresentationMode = New System.Windows.Forms.GroupBox()
        Me.grpFreqOrientation = New System.Windows.Forms.GroupBox()
        Me.rbFromUp = New System.Windows.Forms.RadioButton()
        Me.rbFromDown = New System.Windows.Forms.RadioButton()
        Me.grpGraphOrientation = New System.Windows.Forms.GroupBox()
        Me.rbVertical = New System.Windows.Forms.RadioButton()
        Me.rbHorizontal = New System.Windows.Forms.RadioButton()
        Me.lMarker2Color = New System.Windows.Forms.Label()
        Me.lMarker1Color = New System.Windows.Forms.Label()
        Me.btnMk2 = New System.Windows.Forms.Button()
        Me.btnMk1 = New System.Windows.Forms.Button()
        Me.btnBkColor = New System.Windows.Forms.Button()
        Me.lBkColor = New System.Windows.Forms.Label()
        Me.btnFrameColor = New System.Windows.Forms.Button()
        Me.lFrameColor = New System.Windows.Forms.Label()
        Me.tabOperators = New System.Windows.Forms.TabPage()
        Me.grpServiceList = New System.Windows.Forms.GroupBox()
        Me.dgOperators = New MireLin.OperatorsGrid()
        Me.TabToolTipServiceOpt = New System.Windows.Forms.TabPage()
        Me.grpScan = New System.Windows.Forms.GroupBox()
        Me.rbtChannelsScan = New System.Windows.Forms.RadioButton()
        Me.rbtFullScan = New System.Windows.Forms.RadioButton()
        Me.grpTTOpt = New System.Windows.Forms.GroupBox()
        Me.chkBoxTTOpInfos = New System.Windows.Forms.CheckedListBox()
        Me.tabCustomerData = New System.Windows.Forms.TabPage()
        Me.lAddress = New System.Windows.Forms.Label()
        Me.txCompany = New System.Windows.Forms.TextBox()
        Me.txZIP = New System.Windows.Forms.TextBox()
        Me.txCity = New System.Windows.Forms.TextBox()
        Me.txAddress = New System.Windows.Forms.TextBox()
        Me.txPhone = New System.Windows.Forms.TextBox()
        Me.lPhone = New System.Windows.Forms.Label()
        Me.txWWW = New System.Windows.Forms.TextBox()
        Me.txEmail = New System.Windows.Forms.TextBox()
        Me.txSurname = New System.Windows.Forms.TextBox()
        Me.txName = New System.Windows.Forms.TextBox()
        Me.lWWW = New System.Windows.Forms.Label()
        Me.lEmail = New System.Windows.Forms.Label()
        Me.lSurname = New System.Windows.Forms.Label()
        Me.lName = New System.Windows.Forms.Label()
        Me.fbDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabContainer.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabAestetical.SuspendLayout()
        Me.lRappresentationMode.SuspendLayout()
        Me.grpFreqOrientation.SuspendLayout()
        Me.grpGraphOrientation.SuspendLayout()
        Me.tabOperators.SuspendLayout()
        Me.grpServiceList.SuspendLayout()
        CType(Me.dgOperators, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabToolTipServiceOpt.SuspendLayout()
        Me.grpScan.SuspendLayout()
        Me.grpTTOpt.SuspendLayout()
        Me.tabCustomerData.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(346, 278)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.Location = New System.Drawing.Point(4, 4)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(89, 28)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annulla"
        '
        'tabContainer
        '
        Me.tabContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabContainer.Controls.Add(Me.tabGeneral)
        Me.tabContainer.Controls.Add(Me.tabAestetical)
        Me.tabContainer.Controls.Add(Me.tabOperators)
        Me.tabContainer.Controls.Add(Me.TabToolTipServiceOpt)
        Me.tabContainer.Controls.Add(Me.tabCustomerData)
        Me.tabContainer.Location = New System.Drawing.Point(12, 12)
        Me.tabContainer.Name = "tabContainer"
        Me.tabContainer.SelectedIndex = 0
        Me.tabContainer.Size = New System.Drawing.Size(533, 259)
        Me.tabContainer.TabIndex = 1
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chkShowInfoDataLoaded)
        Me.tabGeneral.Controls.Add(Me.chkShowDebugData)
        Me.tabGeneral.Controls.Add(Me.chkAutoAskUpdate)
        Me.tabGeneral.Controls.Add(Me.chkContextHelp)
        Me.tabGeneral.Controls.Add(Me.btnFolderSearch)
        Me.tabGeneral.Controls.Add(Me.txtPath)
        Me.tabGeneral.Controls.Add(Me.txtLicense)
        Me.tabGeneral.Controls.Add(Me.lAuthCode)
        Me.tabGeneral.Controls.Add(Me.cmbLanguage)
        Me.tabGeneral.Controls.Add(Me.lStorePath)
        Me.tabGeneral.Controls.Add(Me.lLanguage)
        Me.tabGeneral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabGeneral.Location = New System.Drawing.Point(4, 25)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(525, 230)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "TabPage1"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'chkShowInfoDataLoaded
        '
        Me.chkShowInfoDataLoaded.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowInfoDataLoaded.Location = New System.Drawing.Point(14, 191)
        Me.chkShowInfoDataLoaded.Name = "chkShowInfoDataLoaded"
        Me.chkShowInfoDataLoaded.Size = New System.Drawing.Size(233, 24)
        Me.chkShowInfoDataLoaded.TabIndex = 9
        Me.chkShowInfoDataLoaded.Text = "Show file data"
        Me.chkShowInfoDataLoaded.UseVisualStyleBackColor = True
        '
        'chkShowDebugData
        '
        Me.chkShowDebugData.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowDebugData.Location = New System.Drawing.Point(14, 161)
        Me.chkShowDebugData.Name = "chkShowDebugData"
        Me.chkShowDebugData.Size = New System.Drawing.Size(233, 24)
        Me.chkShowDebugData.TabIndex = 8
        Me.chkShowDebugData.Text = "Show Debug data"
        Me.chkShowDebugData.UseVisualStyleBackColor = True
        '
        'chkAutoAskUpdate
        '
        Me.chkAutoAskUpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoAskUpdate.Location = New System.Drawing.Point(14, 131)
        Me.chkAutoAskUpdate.Name = "chkAutoAskUpdate"
        Me.chkAutoAskUpdate.Size = New System.Drawing.Size(233, 24)
        Me.chkAutoAskUpdate.TabIndex = 7
        Me.chkAutoAskUpdate.Text = "Set Auto Update"
        Me.chkAutoAskUpdate.UseVisualStyleBackColor = True
        '
        'chkContextHelp
        '
        Me.chkContextHelp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkContextHelp.Location = New System.Drawing.Point(14, 101)
        Me.chkContextHelp.Name = "chkContextHelp"
        Me.chkContextHelp.Size = New System.Drawing.Size(233, 24)
        Me.chkContextHelp.TabIndex = 6
        Me.chkContextHelp.Text = "Context Help"
        Me.chkContextHelp.UseVisualStyleBackColor = True
        '
        'btnFolderSearch
        '
        Me.btnFolderSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolderSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolderSearch.Location = New System.Drawing.Point(437, 41)
        Me.btnFolderSearch.Name = "btnFolderSearch"
        Me.btnFolderSearch.Size = New System.Drawing.Size(82, 28)
        Me.btnFolderSearch.TabIndex = 4
        Me.btnFolderSearch.Text = "'''"
        Me.btnFolderSearch.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFolderSearch.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(231, 44)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(192, 22)
        Me.txtPath.TabIndex = 3
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(231, 72)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(192, 22)
        Me.txtLicense.TabIndex = 5
        '
        'lAuthCode
        '
        Me.lAuthCode.AutoSize = True
        Me.lAuthCode.Location = New System.Drawing.Point(16, 75)
        Me.lAuthCode.Name = "lAuthCode"
        Me.lAuthCode.Size = New System.Drawing.Size(57, 17)
        Me.lAuthCode.TabIndex = 3
        Me.lAuthCode.Text = "License"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(231, 15)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(192, 24)
        Me.cmbLanguage.TabIndex = 2
        '
        'lStorePath
        '
        Me.lStorePath.AutoSize = True
        Me.lStorePath.Location = New System.Drawing.Point(16, 47)
        Me.lStorePath.Name = "lStorePath"
        Me.lStorePath.Size = New System.Drawing.Size(106, 17)
        Me.lStorePath.TabIndex = 1
        Me.lStorePath.Text = "Data store path"
        '
        'lLanguage
        '
        Me.lLanguage.AutoSize = True
        Me.lLanguage.Location = New System.Drawing.Point(16, 18)
        Me.lLanguage.Name = "lLanguage"
        Me.lLanguage.Size = New System.Drawing.Size(72, 17)
        Me.lLanguage.TabIndex = 0
        Me.lLanguage.Text = "Language"
        '
        'tabAestetical
        '
        Me.tabAestetical.Controls.Add(Me.lRappresentationMode)
        Me.tabAestetical.Controls.Add(Me.lMarker2Color)
        Me.tabAestetical.Controls.Add(Me.lMarker1Color)
        Me.tabAestetical.Controls.Add(Me.btnMk2)
        Me.tabAestetical.Controls.Add(Me.btnMk1)
        Me.tabAestetical.Controls.Add(Me.btnBkColor)
        Me.tabAestetical.Controls.Add(Me.lBkColor)
        Me.tabAestetical.Controls.Add(Me.btnFrameColor)
        Me.tabAestetical.Controls.Add(Me.lFrameColor)
        Me.tabAestetical.Location = New System.Drawing.Point(4, 25)
        Me.tabAestetical.Name = "tabAestetical"
        Me.tabAestetical.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAestetical.Size = New System.Drawing.Size(525, 230)
        Me.tabAestetical.TabIndex = 2
        Me.tabAestetical.Text = "ViewMode"
        Me.tabAestetical.UseVisualStyleBackColor = True
        '
        'lRappresentationMode
        '
        Me.lRappresentationMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lRappresentationMode.Controls.Add(Me.grpFreqOrientation)
        Me.lRappresentationMode.Controls.Add(Me.grpGraphOrientation)
        Me.lRappresentationMode.Location = New System.Drawing.Point(346, 6)
        Me.lRappresentationMode.Name = "lRappresentationMode"
        Me.lRappresentationMode.Size = New System.Drawing.Size(173, 219)
        Me.lRappresentationMode.TabIndex = 11
        Me.lRappresentationMode.TabStop = False
        Me.lRappresentationMode.Text = "GroupBox1"
        '
        'grpFreqOrientation
        '
        Me.grpFreqOrientation.Controls.Add(Me.rbFromUp)
        Me.grpFreqOrientation.Controls.Add(Me.rbFromDown)
        Me.grpFreqOrientation.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpFreqOrientation.Location = New System.Drawing.Point(3, 18)
        Me.grpFreqOrientation.Name = "grpFreqOrientation"
        Me.grpFreqOrientation.Size = New System.Drawing.Size(167, 90)
        Me.grpFreqOrientation.TabIndex = 18
        Me.grpFreqOrientation.TabStop = False
        Me.grpFreqOrientation.Text = "Freq"
        '
        'rbFromUp
        '
        Me.rbFromUp.AutoSize = True
        Me.rbFromUp.Location = New System.Drawing.Point(18, 30)
        Me.rbFromUp.Name = "rbFromUp"
        Me.rbFromUp.Size = New System.Drawing.Size(115, 21)
        Me.rbFromUp.TabIndex = 5
        Me.rbFromUp.TabStop = True
        Me.rbFromUp.Text = "RadioButton1"
        Me.rbFromUp.UseVisualStyleBackColor = True
        '
        'rbFromDown
        '
        Me.rbFromDown.AutoSize = True
        Me.rbFromDown.Location = New System.Drawing.Point(18, 60)
        Me.rbFromDown.Name = "rbFromDown"
        Me.rbFromDown.Size = New System.Drawing.Size(115, 21)
        Me.rbFromDown.TabIndex = 6
        Me.rbFromDown.TabStop = True
        Me.rbFromDown.Text = "RadioButton2"
        Me.rbFromDown.UseVisualStyleBackColor = True
        '
        'grpGraphOrientation
        '
        Me.grpGraphOrientation.Controls.Add(Me.rbVertical)
        Me.grpGraphOrientation.Controls.Add(Me.rbHorizontal)
        Me.grpGraphOrientation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpGraphOrientation.Location = New System.Drawing.Point(3, 126)
        Me.grpGraphOrientation.Name = "grpGraphOrientation"
        Me.grpGraphOrientation.Size = New System.Drawing.Size(167, 90)
        Me.grpGraphOrientation.TabIndex = 17
        Me.grpGraphOrientation.TabStop = False
        Me.grpGraphOrientation.Text = "Grph"
        '
        'rbVertical
        '
        Me.rbVertical.Location = New System.Drawing.Point(18, 60)
        Me.rbVertical.Name = "rbVertical"
        Me.rbVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbVertical.Size = New System.Drawing.Size(130, 21)
        Me.rbVertical.TabIndex = 8
        Me.rbVertical.TabStop = True
        Me.rbVertical.Text = "V Mode"
        Me.rbVertical.UseVisualStyleBackColor = True
        '
        'rbHorizontal
        '
        Me.rbHorizontal.Location = New System.Drawing.Point(18, 30)
        Me.rbHorizontal.Name = "rbHorizontal"
        Me.rbHorizontal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbHorizontal.Size = New System.Drawing.Size(130, 23)
        Me.rbHorizontal.TabIndex = 7
        Me.rbHorizontal.TabStop = True
        Me.rbHorizontal.Text = "H mode"
        Me.rbHorizontal.UseVisualStyleBackColor = True
        '
        'lMarker2Color
        '
        Me.lMarker2Color.AutoSize = True
        Me.lMarker2Color.Location = New System.Drawing.Point(16, 109)
        Me.lMarker2Color.Name = "lMarker2Color"
        Me.lMarker2Color.Size = New System.Drawing.Size(85, 17)
        Me.lMarker2Color.TabIndex = 7
        Me.lMarker2Color.Text = "Frame Color"
        '
        'lMarker1Color
        '
        Me.lMarker1Color.AutoSize = True
        Me.lMarker1Color.Location = New System.Drawing.Point(16, 79)
        Me.lMarker1Color.Name = "lMarker1Color"
        Me.lMarker1Color.Size = New System.Drawing.Size(85, 17)
        Me.lMarker1Color.TabIndex = 6
        Me.lMarker1Color.Text = "Frame Color"
        '
        'btnMk2
        '
        Me.btnMk2.Location = New System.Drawing.Point(231, 105)
        Me.btnMk2.Name = "btnMk2"
        Me.btnMk2.Size = New System.Drawing.Size(75, 24)
        Me.btnMk2.TabIndex = 4
        Me.btnMk2.UseVisualStyleBackColor = True
        '
        'btnMk1
        '
        Me.btnMk1.Location = New System.Drawing.Point(231, 75)
        Me.btnMk1.Name = "btnMk1"
        Me.btnMk1.Size = New System.Drawing.Size(75, 24)
        Me.btnMk1.TabIndex = 3
        Me.btnMk1.UseVisualStyleBackColor = True
        '
        'btnBkColor
        '
        Me.btnBkColor.Location = New System.Drawing.Point(231, 45)
        Me.btnBkColor.Name = "btnBkColor"
        Me.btnBkColor.Size = New System.Drawing.Size(75, 24)
        Me.btnBkColor.TabIndex = 2
        Me.btnBkColor.UseVisualStyleBackColor = True
        '
        'lBkColor
        '
        Me.lBkColor.AutoSize = True
        Me.lBkColor.Location = New System.Drawing.Point(16, 49)
        Me.lBkColor.Name = "lBkColor"
        Me.lBkColor.Size = New System.Drawing.Size(85, 17)
        Me.lBkColor.TabIndex = 2
        Me.lBkColor.Text = "Frame Color"
        '
        'btnFrameColor
        '
        Me.btnFrameColor.Location = New System.Drawing.Point(231, 15)
        Me.btnFrameColor.Name = "btnFrameColor"
        Me.btnFrameColor.Size = New System.Drawing.Size(75, 24)
        Me.btnFrameColor.TabIndex = 1
        Me.btnFrameColor.UseVisualStyleBackColor = True
        '
        'lFrameColor
        '
        Me.lFrameColor.AutoSize = True
        Me.lFrameColor.Location = New System.Drawing.Point(16, 19)
        Me.lFrameColor.Name = "lFrameColor"
        Me.lFrameColor.Size = New System.Drawing.Size(85, 17)
        Me.lFrameColor.TabIndex = 0
        Me.lFrameColor.Text = "Frame Color"
        '
        'tabOperators
        '
        Me.tabOperators.Controls.Add(Me.grpServiceList)
        Me.tabOperators.Location = New System.Drawing.Point(4, 25)
        Me.tabOperators.Name = "tabOperators"
        Me.tabOperators.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOperators.Size = New System.Drawing.Size(525, 230)
        Me.tabOperators.TabIndex = 1
        Me.tabOperators.Text = "TabPage2"
        Me.tabOperators.UseVisualStyleBackColor = True
        '
        'grpServiceList
        '
        Me.grpServiceList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpServiceList.Controls.Add(Me.dgOperators)
        Me.grpServiceList.Location = New System.Drawing.Point(6, 6)
        Me.grpServiceList.Name = "grpServiceList"
        Me.grpServiceList.Size = New System.Drawing.Size(513, 218)
        Me.grpServiceList.TabIndex = 0
        Me.grpServiceList.TabStop = False
        Me.grpServiceList.Text = "Operators"
        '
        'dgOperators
        '
        Me.dgOperators.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgOperators.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOperators.Location = New System.Drawing.Point(6, 21)
        Me.dgOperators.MultiSelect = False
        Me.dgOperators.Name = "dgOperators"
        Me.dgOperators.RowHeadersVisible = False
        Me.dgOperators.RowTemplate.Height = 24
        Me.dgOperators.Size = New System.Drawing.Size(501, 191)
        Me.dgOperators.TabIndex = 0
        '
        'TabToolTipServiceOpt
        '
        Me.TabToolTipServiceOpt.Controls.Add(Me.grpScan)
        Me.TabToolTipServiceOpt.Controls.Add(Me.grpTTOpt)
        Me.TabToolTipServiceOpt.Location = New System.Drawing.Point(4, 25)
        Me.TabToolTipServiceOpt.Name = "TabToolTipServiceOpt"
        Me.TabToolTipServiceOpt.Padding = New System.Windows.Forms.Padding(3)
        Me.TabToolTipServiceOpt.Size = New System.Drawing.Size(525, 230)
        Me.TabToolTipServiceOpt.TabIndex = 3
        Me.TabToolTipServiceOpt.Text = "TabPage1"
        Me.TabToolTipServiceOpt.UseVisualStyleBackColor = True
        '
        'grpScan
        '
        Me.grpScan.Controls.Add(Me.rbtChannelsScan)
        Me.grpScan.Controls.Add(Me.rbtFullScan)
        Me.grpScan.Location = New System.Drawing.Point(192, 6)
        Me.grpScan.Name = "grpScan"
        Me.grpScan.Size = New System.Drawing.Size(177, 212)
        Me.grpScan.TabIndex = 2
        Me.grpScan.TabStop = False
        Me.grpScan.Text = "GroupBox1"
        Me.grpScan.Visible = False
        '
        'rbtChannelsScan
        '
        Me.rbtChannelsScan.AutoSize = True
        Me.rbtChannelsScan.Location = New System.Drawing.Point(15, 48)
        Me.rbtChannelsScan.Name = "rbtChannelsScan"
        Me.rbtChannelsScan.Size = New System.Drawing.Size(115, 21)
        Me.rbtChannelsScan.TabIndex = 1
        Me.rbtChannelsScan.TabStop = True
        Me.rbtChannelsScan.Text = "RadioButton2"
        Me.rbtChannelsScan.UseVisualStyleBackColor = True
        '
        'rbtFullScan
        '
        Me.rbtFullScan.AutoSize = True
        Me.rbtFullScan.Location = New System.Drawing.Point(15, 21)
        Me.rbtFullScan.Name = "rbtFullScan"
        Me.rbtFullScan.Size = New System.Drawing.Size(115, 21)
        Me.rbtFullScan.TabIndex = 0
        Me.rbtFullScan.TabStop = True
        Me.rbtFullScan.Text = "RadioButton1"
        Me.rbtFullScan.UseVisualStyleBackColor = True
        '
        'grpTTOpt
        '
        Me.grpTTOpt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpTTOpt.Controls.Add(Me.chkBoxTTOpInfos)
        Me.grpTTOpt.Location = New System.Drawing.Point(6, 6)
        Me.grpTTOpt.Name = "grpTTOpt"
        Me.grpTTOpt.Size = New System.Drawing.Size(180, 212)
        Me.grpTTOpt.TabIndex = 0
        Me.grpTTOpt.TabStop = False
        Me.grpTTOpt.Text = "GroupBox1"
        '
        'chkBoxTTOpInfos
        '
        Me.chkBoxTTOpInfos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBoxTTOpInfos.FormattingEnabled = True
        Me.chkBoxTTOpInfos.Location = New System.Drawing.Point(6, 21)
        Me.chkBoxTTOpInfos.Name = "chkBoxTTOpInfos"
        Me.chkBoxTTOpInfos.Size = New System.Drawing.Size(168, 174)
        Me.chkBoxTTOpInfos.TabIndex = 0
        '
        'tabCustomerData
        '
        Me.tabCustomerData.Controls.Add(Me.lAddress)
        Me.tabCustomerData.Controls.Add(Me.txCompany)
        Me.tabCustomerData.Controls.Add(Me.txZIP)
        Me.tabCustomerData.Controls.Add(Me.txCity)
        Me.tabCustomerData.Controls.Add(Me.txAddress)
        Me.tabCustomerData.Controls.Add(Me.txPhone)
        Me.tabCustomerData.Controls.Add(Me.lPhone)
        Me.tabCustomerData.Controls.Add(Me.txWWW)
        Me.tabCustomerData.Controls.Add(Me.txEmail)
        Me.tabCustomerData.Controls.Add(Me.txSurname)
        Me.tabCustomerData.Controls.Add(Me.txName)
        Me.tabCustomerData.Controls.Add(Me.lWWW)
        Me.tabCustomerData.Controls.Add(Me.lEmail)
        Me.tabCustomerData.Controls.Add(Me.lSurname)
        Me.tabCustomerData.Controls.Add(Me.lName)
        Me.tabCustomerData.Location = New System.Drawing.Point(4, 25)
        Me.tabCustomerData.Name = "tabCustomerData"
        Me.tabCustomerData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCustomerData.Size = New System.Drawing.Size(525, 230)
        Me.tabCustomerData.TabIndex = 4
        Me.tabCustomerData.Text = "TabPage1"
        Me.tabCustomerData.UseVisualStyleBackColor = True
        '
        'lAddress
        '
        Me.lAddress.AutoSize = True
        Me.lAddress.Location = New System.Drawing.Point(16, 46)
        Me.lAddress.Name = "lAddress"
        Me.lAddress.Size = New System.Drawing.Size(63, 17)
        Me.lAddress.TabIndex = 25
        Me.lAddress.Text = "lAddress"
        '
        'txCompany
        '
        Me.txCompany.Location = New System.Drawing.Point(272, 155)
        Me.txCompany.Name = "txCompany"
        Me.txCompany.Size = New System.Drawing.Size(42, 22)
        Me.txCompany.TabIndex = 24
        Me.txCompany.Visible = False
        '
        'txZIP
        '
        Me.txZIP.Location = New System.Drawing.Point(224, 155)
        Me.txZIP.Name = "txZIP"
        Me.txZIP.Size = New System.Drawing.Size(42, 22)
        Me.txZIP.TabIndex = 23
        Me.txZIP.Visible = False
        '
        'txCity
        '
        Me.txCity.Location = New System.Drawing.Point(176, 155)
        Me.txCity.Name = "txCity"
        Me.txCity.Size = New System.Drawing.Size(42, 22)
        Me.txCity.TabIndex = 22
        Me.txCity.Visible = False
        '
        'txAddress
        '
        Me.txAddress.Location = New System.Drawing.Point(128, 43)
        Me.txAddress.Name = "txAddress"
        Me.txAddress.Size = New System.Drawing.Size(361, 22)
        Me.txAddress.TabIndex = 3
        '
        'txPhone
        '
        Me.txPhone.Location = New System.Drawing.Point(128, 71)
        Me.txPhone.Name = "txPhone"
        Me.txPhone.Size = New System.Drawing.Size(186, 22)
        Me.txPhone.TabIndex = 4
        '
        'lPhone
        '
        Me.lPhone.AutoSize = True
        Me.lPhone.Location = New System.Drawing.Point(16, 74)
        Me.lPhone.Name = "lPhone"
        Me.lPhone.Size = New System.Drawing.Size(49, 17)
        Me.lPhone.TabIndex = 19
        Me.lPhone.Text = "Phone"
        '
        'txWWW
        '
        Me.txWWW.Location = New System.Drawing.Point(128, 127)
        Me.txWWW.Name = "txWWW"
        Me.txWWW.Size = New System.Drawing.Size(186, 22)
        Me.txWWW.TabIndex = 6
        '
        'txEmail
        '
        Me.txEmail.Location = New System.Drawing.Point(128, 99)
        Me.txEmail.Name = "txEmail"
        Me.txEmail.Size = New System.Drawing.Size(186, 22)
        Me.txEmail.TabIndex = 5
        '
        'txSurname
        '
        Me.txSurname.Location = New System.Drawing.Point(320, 155)
        Me.txSurname.Name = "txSurname"
        Me.txSurname.Size = New System.Drawing.Size(42, 22)
        Me.txSurname.TabIndex = 11
        Me.txSurname.Visible = False
        '
        'txName
        '
        Me.txName.Location = New System.Drawing.Point(128, 15)
        Me.txName.Name = "txName"
        Me.txName.Size = New System.Drawing.Size(361, 22)
        Me.txName.TabIndex = 2
        '
        'lWWW
        '
        Me.lWWW.AutoSize = True
        Me.lWWW.Location = New System.Drawing.Point(16, 130)
        Me.lWWW.Name = "lWWW"
        Me.lWWW.Size = New System.Drawing.Size(47, 17)
        Me.lWWW.TabIndex = 8
        Me.lWWW.Text = "WWW"
        '
        'lEmail
        '
        Me.lEmail.AutoSize = True
        Me.lEmail.Location = New System.Drawing.Point(16, 102)
        Me.lEmail.Name = "lEmail"
        Me.lEmail.Size = New System.Drawing.Size(41, 17)
        Me.lEmail.TabIndex = 7
        Me.lEmail.Text = "email"
        '
        'lSurname
        '
        Me.lSurname.AutoSize = True
        Me.lSurname.Location = New System.Drawing.Point(16, 158)
        Me.lSurname.Name = "lSurname"
        Me.lSurname.Size = New System.Drawing.Size(63, 17)
        Me.lSurname.TabIndex = 1
        Me.lSurname.Text = "surname"
        Me.lSurname.Visible = False
        '
        'lName
        '
        Me.lName.AutoSize = True
        Me.lName.Location = New System.Drawing.Point(16, 18)
        Me.lName.Name = "lName"
        Me.lName.Size = New System.Drawing.Size(43, 17)
        Me.lName.TabIndex = 0
        Me.lName.Text = "name"
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ShowAlways = True
        Me.ToolTipOption.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'fConfig
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(557, 329)
        Me.Controls.Add(Me.tabContainer)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "mConfig"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabContainer.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabAestetical.ResumeLayout(False)
        Me.tabAestetical.PerformLayout()
        Me.lRappresentationMode.ResumeLayout(False)
        Me.grpFreqOrientation.ResumeLayout(False)
        Me.grpFreqOrientation.PerformLayout()
        Me.grpGraphOrientation.ResumeLayout(False)
        Me.tabOperators.ResumeLayout(False)
        Me.grpServiceList.ResumeLayout(False)
        CType(Me.dgOperators, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabToolTipServiceOpt.ResumeLayout(False)
        Me.grpScan.ResumeLayout(False)
        Me.grpScan.PerformLayout()
        Me.grpTTOpt.ResumeLayout(False)
        Me.tabCustomerData.ResumeLayout(False)
        Me.tabCustomerData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tabContainer As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabOperators As System.Windows.Forms.TabPage
    Friend WithEvents grpServiceList As System.Windows.Forms.GroupBox
    Friend WithEvents dgOperators As System.Windows.Forms.DataGridView
    Friend WithEvents lStorePath As System.Windows.Forms.Label
    Friend WithEvents lLanguage As System.Windows.Forms.Label
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents lAuthCode As System.Windows.Forms.Label
    Friend WithEvents btnFolderSearch As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents fbDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkContextHelp As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTipOption As System.Windows.Forms.ToolTip
    Friend WithEvents tabAestetical As System.Windows.Forms.TabPage
    Friend WithEvents lFrameColor As System.Windows.Forms.Label
    Friend WithEvents btnFrameColor As System.Windows.Forms.Button
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents chkAutoAskUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents TabToolTipServiceOpt As System.Windows.Forms.TabPage
    Friend WithEvents grpTTOpt As System.Windows.Forms.GroupBox
    Friend WithEvents chkBoxTTOpInfos As System.Windows.Forms.CheckedListBox
    Friend WithEvents lMarker2Color As System.Windows.Forms.Label
    Friend WithEvents lMarker1Color As System.Windows.Forms.Label
    Friend WithEvents btnMk2 As System.Windows.Forms.Button
    Friend WithEvents btnMk1 As System.Windows.Forms.Button
    Friend WithEvents btnBkColor As System.Windows.Forms.Button
    Friend WithEvents lBkColor As System.Windows.Forms.Label
    Friend WithEvents grpScan As System.Windows.Forms.GroupBox
    Friend WithEvents rbtChannelsScan As System.Windows.Forms.RadioButton
    Friend WithEvents rbtFullScan As System.Windows.Forms.RadioButton
    Friend WithEvents tabCustomerData As System.Windows.Forms.TabPage
    Friend WithEvents lWWW As System.Windows.Forms.Label
    Friend WithEvents lEmail As System.Windows.Forms.Label
    Friend WithEvents lSurname As System.Windows.Forms.Label
    Friend WithEvents lName As System.Windows.Forms.Label
    Friend WithEvents txSurname As System.Windows.Forms.TextBox
    Friend WithEvents txName As System.Windows.Forms.TextBox
    Friend WithEvents txWWW As System.Windows.Forms.TextBox
    Friend WithEvents txEmail As System.Windows.Forms.TextBox
    Friend WithEvents txPhone As System.Windows.Forms.TextBox
    Friend WithEvents lPhone As System.Windows.Forms.Label
    Friend WithEvents rbHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents rbVertical As System.Windows.Forms.RadioButton
    Friend WithEvents lRappresentationMode As System.Windows.Forms.GroupBox
    Friend WithEvents rbFromDown As System.Windows.Forms.RadioButton
    Friend WithEvents rbFromUp As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowDebugData As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowInfoDataLoaded As System.Windows.Forms.CheckBox
    Friend WithEvents txZIP As System.Windows.Forms.TextBox
    Friend WithEvents txCity As System.Windows.Forms.TextBox
    Friend WithEvents txAddress As System.Windows.Forms.TextBox
    Friend WithEvents txCompany As System.Windows.Forms.TextBox
    Friend WithEvents grpFreqOrientation As System.Windows.Forms.GroupBox
    Friend WithEvents grpGraphOrientation As System.Windows.Forms.GroupBox
    Friend WithEvents lAddress As System.Windows.Forms.Label

End Class
