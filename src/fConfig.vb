' Shows a settings dialog that edits localcfg (taken from declarations.Config), a copy of the
' services table in dgOperators, and the user's contact details. Load fills the controls from the
' configuration, the table copy and the registry value cKeyU. Each control's event handler then
' writes its change into localcfg. OK assigns localcfg back to declarations.Config, stores the
' contact fields with Code64, copies the grid table to declarations.dtServices and writes it to
' local.xml without the rows whose color is '0'. With InitMode set before the form loads, the
' dialog starts in a first-run flow: three tabs are removed, tab changes are blocked and the first
' OK moves on instead of closing.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO

Public Class fConfig
    ''' <summary>
    ''' Set through InitMode before the form loads. Load and btnOk_Click read it to run the
    ''' first-run flow: OK labelled Next, fewer tabs and highlighted fields.
    ''' </summary>
    Private Initstatus As Boolean = False
    ''' <summary>
    ''' Copy of declarations.dtServices bound to dgOperators. With id as primary key, a duplicate id
    ''' fails when a new row is committed. OK writes this table to local.xml.
    ''' </summary>
    Private dtLocal As New DataTable
    Private localcfg As cfg
    Private tabLastPage As TabPage
    Private tabCurrent As TabPage
    ''' <summary>
    ''' True from Load until the first OK in init mode. While it is true, tabContainer_Deselecting
    ''' cancels every tab change and btnOk_Click switches tab instead of saving.
    ''' </summary>
    Private bShallBeCancelled As Boolean = False
    ''' <summary>
    ''' Logo file path chosen in btnLogo_Click. It is stored as the tenth field of the cKeyU value,
    ''' after the contact text boxes.
    ''' </summary>
    Private fUserLogo As String

    Public Property InitMode() As Boolean
        Get
            Return Initstatus
        End Get
        Set(ByVal value As Boolean)
            Initstatus = value
        End Set
    End Property

#Region "Encoding64"

    ''' <summary>
    ''' Joins the nine contact boxes and the logo path with '|' in a fixed order, which Decode64
    ''' reads back by index. The result is stored as Base64 of its UTF-8 bytes under cKeyU. With
    ''' only Name set to Ann, the joined text is ||||Ann||||| : four separators before the name and
    ''' five after it.
    ''' </summary>
    Private Sub Code64()
        Dim strToEncode As String

        strToEncode = Me.txAddress.Text & "|" & Me.txCity.Text & "|" & Me.txCompany.Text & "|" & Me.txEmail.Text & "|" &
                     Me.txName.Text & "|" & Me.txPhone.Text & "|" & Me.txSurname.Text & "|" & Me.txZIP.Text & "|" & Me.txWWW.Text & "|" &
                     fUserLogo

        Dim encodedText As Byte() = System.Text.Encoding.UTF8.GetBytes(strToEncode)
        clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(encodedText))
    End Sub

    ''' <summary>
    ''' Reverses Code64: Base64 becomes UTF-8 text, which is split on '|'. The parts are assigned by
    ''' position, so index 4 is Name and index 9 the logo path. The split must yield at least ten
    ''' parts or Item raises ArgumentOutOfRangeException; any extra parts are ignored.
    ''' </summary>
    Private Sub Decode64()
        Dim DecodedTextChunks As Byte() = Convert.FromBase64String(CStr(clRegKey.ReadKey("cKeyU", "fHx8fHx8fHx8fA==")))

        Dim fields As List(Of String)
        Dim decodedText As String = System.Text.Encoding.UTF8.GetString(DecodedTextChunks)

        fields = decodedText.Split("|"c).ToList()
        Me.txAddress.Text = fields.Item(0)
        Me.txCity.Text = fields.Item(1)
        Me.txCompany.Text = fields.Item(2)
        Me.txEmail.Text = fields.Item(3)
        Me.txName.Text = fields.Item(4)
        Me.txPhone.Text = fields.Item(5)
        Me.txSurname.Text = fields.Item(6)
        Me.txZIP.Text = fields.Item(7)
        Me.txWWW.Text = fields.Item(8)
        fUserLogo = fields.Item(9)

    End Sub

#End Region

    ''' <summary>
    ''' Three outcomes. When the flag is false, the dialog saves and closes. In init mode, the first
    ''' press only clears the flag, opens the second tab and relabels the button OK. Otherwise the
    ''' save steps run as in the first branch.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If bShallBeCancelled = False Then
            Dim dtnLocal As DataTable
            ' Publishes the edited configuration before Code64 and before the XML write, which
            ' takes its folder from LocalDataPath.
            declarations.Config = localcfg
            Me.Code64()
            dtnLocal = CType(dgOperators.DataSource, DataTable)
            ' The published copy is taken before the color='0' rows are removed below, so
            ' declarations.dtServices keeps those rows while local.xml leaves them out.
            declarations.dtServices = DirectCast(dgOperators.DataSource, DataTable).Copy
            ' clean custom useless row now
            Dim drt As DataRow() = dtnLocal.Select("color='0'")
            ' Select returns an array snapshot, so removing rows from the table inside this loop
            ' does not disturb the iteration.
            For Each dr As DataRow In drt
                dtnLocal.Rows.Remove(dr)
            Next
            ' The table name becomes the element name of each row in the written XML.
            dtnLocal.TableName = "iddata"
            dtnLocal.WriteXml(declarations.Config.LocalDataPath & "\local.xml", True)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub
        End If
        If Initstatus = True Then
            ' The flag must be cleared before SelectedIndex changes, or tabContainer_Deselecting
            ' would cancel the switch. Index 1 counts only the pages that Load left in init mode.
            bShallBeCancelled = False
            Me.tabContainer.SelectedIndex = 1
            btnOk.Text = rsstrings.GetString("btnOK")
            ToolTipOption.SetToolTip(btnOk, rsstrings.GetString("ctpOk"))

            Exit Sub
        End If

        ' Reached only when the flag is set but InitMode is false. It repeats the save of the
        ' first branch.
        declarations.Config = localcfg
        Dim dtnLocal2 As DataTable
        dtnLocal2 = CType(dgOperators.DataSource, DataTable)
        declarations.dtServices = DirectCast(dgOperators.DataSource, DataTable).Copy
        ' clean custom useless row now
        Dim drt2 As DataRow() = dtnLocal2.Select("color='0'")
        For Each dr As DataRow In drt2
            dtnLocal2.Rows.Remove(dr)
        Next
        dtnLocal2.TableName = "iddata"
        dtnLocal2.WriteXml(declarations.Config.LocalDataPath & "\local.xml", True)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies localized texts and tooltips from rsstrings to the labelled controls; some keys are
    ''' the control's own Name. The sub is public and can run again. It rebuilds the tooltip
    ''' checklist from empty, so its items come back unchecked; Load sets their states afterwards.
    ''' </summary>
    Public Sub mConfigSetLanguage()

        Me.Text = rsstrings.GetString("dlg_mConfigName")
        tabGeneral.Text = rsstrings.GetString("dlg_mConfigGeneral")
        tabOperators.Text = rsstrings.GetString("dlg_mConfigOperator")
        tabCustomerData.Text = rsstrings.GetString("cCustomerData")
        tabAestetical.Text = rsstrings.GetString("dlg_mConfigAmenities")

        grpServiceList.Text = rsstrings.GetString("grp_OperatorList")
        lLanguage.Text = rsstrings.GetString("cLblLanguage")
        lStorePath.Text = rsstrings.GetString("cLblPath")
        lAuthCode.Text = rsstrings.GetString("cLblLicense")
        chkContextHelp.Text = rsstrings.GetString("cChkContextHelp")

        lFrameColor.Text = rsstrings.GetString("cLblFrameGraphColor")
        chkAutoAskUpdate.Text = rsstrings.GetString("cChkSetAutoUpdate")

        TabToolTipServiceOpt.Text = rsstrings.GetString("dlg_mConfigTTOpt")
        grpTTOpt.Text = rsstrings.GetString("grp_TTOpInfos")

        lBkColor.Text = rsstrings.GetString("clblBackColor")
        lMarker1Color.Text = rsstrings.GetString("clblMarker1")
        lMarker2Color.Text = rsstrings.GetString("clblMarker2")

        grpScan.Text = rsstrings.GetString("grp_ScanMode")
        rbtChannelsScan.Text = rsstrings.GetString("rb_ChannelsScan")
        rbtFullScan.Text = rsstrings.GetString("rb_FullScan")

        lName.Text = rsstrings.GetString("cName")
        lSurname.Text = rsstrings.GetString("cSurname")
        lAddress.Text = rsstrings.GetString("cAddress")
        lPhone.Text = rsstrings.GetString("cPhone")
        lEmail.Text = rsstrings.GetString("cEmail")
        lWWW.Text = rsstrings.GetString("cWWW")

        lRappresentationMode.Text = rsstrings.GetString("lHVMode")
        rbHorizontal.Text = rsstrings.GetString("rbHor")
        rbVertical.Text = rsstrings.GetString("rbVer")

        chkShowDebugData.Text = rsstrings.GetString(chkShowDebugData.Name)
        chkShowInfoDataLoaded.Text = rsstrings.GetString(chkShowInfoDataLoaded.Name)
        btnFolderSearch.Text = rsstrings.GetString(btnFolderSearch.Name)
        grpFreqOrientation.Text = rsstrings.GetString("grpFrequency")
        grpGraphOrientation.Text = rsstrings.GetString("grpGraphic")

        ' Empties the list first, so a repeated call does not append a second set of items.
        While chkBoxTTOpInfos.Items.Count > 0
            chkBoxTTOpInfos.Items.RemoveAt(0)
        End While

        ' The order of these nine items fixes the indexes that Load passes to SetItemChecked and
        ' that chkBoxTTOpInfos_ItemCheck switches on. Change all three together.
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_Operator"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_TypeNet"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_RfPower"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_Frequency"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_Channel"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_CellID"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_LAC"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_MmcMnc"), False)
        chkBoxTTOpInfos.Items.Add(rsstrings.GetString("chkbx_RSRP"), False)

        rbFromUp.Text = rsstrings.GetString("rb_FromTop")
        rbFromDown.Text = rsstrings.GetString("rb_FromBottom")

        ToolTipOption.ToolTipTitle = rsstrings.GetString("cTpWhatsIs")
        ToolTipOption.SetToolTip(lLanguage, rsstrings.GetString("cTpLanguage"))
        ToolTipOption.SetToolTip(btnFolderSearch, rsstrings.GetString("cTpPathStore"))
        ToolTipOption.SetToolTip(lStorePath, rsstrings.GetString("cTpPathStore"))
        ToolTipOption.SetToolTip(lAuthCode, rsstrings.GetString("cTpLicense"))
        ToolTipOption.SetToolTip(chkContextHelp, rsstrings.GetString("cTpContextHelp"))
        ToolTipOption.SetToolTip(btnFrameColor, rsstrings.GetString("cTpContextFrameColor"))
        ToolTipOption.SetToolTip(lFrameColor, rsstrings.GetString("cTpContextFrameColor"))
        ToolTipOption.SetToolTip(chkAutoAskUpdate, rsstrings.GetString("cTpAskAutoUpdate"))
        ToolTipOption.SetToolTip(chkShowDebugData, rsstrings.GetString("cTpShowDebugData"))
        ToolTipOption.SetToolTip(chkShowInfoDataLoaded, rsstrings.GetString("cTpShowInfoDataLoaded"))
        ToolTipOption.SetToolTip(btnFolderSearch, rsstrings.GetString("cTpPathStore"))
        ToolTipOption.SetToolTip(lBkColor, rsstrings.GetString("cTpGraphicBGroundColor"))
        ToolTipOption.SetToolTip(lMarker1Color, rsstrings.GetString("cTpMarker1"))
        ToolTipOption.SetToolTip(lMarker2Color, rsstrings.GetString("cTpMarker2"))
        ToolTipOption.SetToolTip(btnFrameColor, rsstrings.GetString("cTpContextFrameColor"))
        ToolTipOption.SetToolTip(btnBkColor, rsstrings.GetString("cTpGraphicBGroundColor"))
        ToolTipOption.SetToolTip(btnMk1, rsstrings.GetString("cTpMarker1"))
        ToolTipOption.SetToolTip(btnMk2, rsstrings.GetString("cTpMarker2"))

        ToolTipOption.SetToolTip(rbFromDown, rsstrings.GetString("cTpFromDown"))
        ToolTipOption.SetToolTip(rbFromUp, rsstrings.GetString("cTpFromUp"))
        ToolTipOption.SetToolTip(rbHorizontal, rsstrings.GetString("cTpHorizontal"))
        ToolTipOption.SetToolTip(rbVertical, rsstrings.GetString("cTpVertical"))

        ToolTipOption.SetToolTip(lName, rsstrings.GetString("cTpName"))
        ToolTipOption.SetToolTip(lAddress, rsstrings.GetString("cTpAddress"))
        ToolTipOption.SetToolTip(lPhone, rsstrings.GetString("cTpPhone"))
        ToolTipOption.SetToolTip(lEmail, rsstrings.GetString("cTpEmail"))
        ToolTipOption.SetToolTip(lWWW, rsstrings.GetString("cTpWWW"))
        ToolTipOption.SetToolTip(grpServiceList, rsstrings.GetString("cTpServiceList"))
        ToolTipOption.SetToolTip(grpTTOpt, rsstrings.GetString("cTpTTOptions"))

    End Sub

    ''' <summary>
    ''' Returns MyString shortened to fit Width pixels in Font with the given flags; PathEllipsis
    ''' puts the ellipsis inside the path. ModifyString makes MeasureText write the shortened text
    ''' into the string it receives. A separate copy is therefore measured, and the caller's string,
    ''' such as localcfg.pathdata, keeps its full value. A null input gives an empty string.
    ''' </summary>
    Public Function CompactString(ByVal MyString As String,
                                  ByVal Width As Integer,
                                  ByVal Font As Font,
                                  ByVal FormatFlags As TextFormatFlags) As String
        Dim compacted As String = ""
        If MyString IsNot Nothing Then
            compacted = String.Copy(MyString)
            TextRenderer.MeasureText(compacted, Font, New Size(Width, 0), FormatFlags Or TextFormatFlags.ModifyString)
        End If
        Return compacted
    End Function

    Private Sub fConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In init mode tab changes are blocked from the start; btnOk_Click lifts the block.
        If Initstatus = True Then bShallBeCancelled = True
        'Setting language

        mConfigSetLanguage()
        ' Assigned before any control value is set, because setting Checked below fires
        ' CheckedChanged handlers that write into localcfg.
        localcfg = declarations.Config

        ' The box shows a shortened path, while localcfg.pathdata keeps the full one.
        txtPath.Text = Me.CompactString(localcfg.pathdata, txtPath.Width, txtPath.Font, TextFormatFlags.PathEllipsis)
        txtLicense.Text = localcfg.cKeyRegistrationValue

        chkContextHelp.Checked = localcfg.ContextHelp
        btnFrameColor.BackColor = localcfg.FrameColor
        btnBkColor.BackColor = localcfg.BkgGraphicsColour

        btnMk1.BackColor = localcfg.Marker1_colour
        btnMk2.BackColor = localcfg.Marker2_colour

        chkAutoAskUpdate.Checked = localcfg.AskAutoUpdate
        chkShowDebugData.Checked = localcfg.ShowDebug
        chkShowInfoDataLoaded.Checked = localcfg.ShowFileInfo

        ' Populate combo with available cultures
        Me.cmbLanguage.Items.Clear()

        ' Items are added in the order of culturesAvailable, so the IndexOf below maps the saved
        ' language to a combo index. The entry auto gets a localized label instead of a culture's
        ' native name.
        For Each i As String In declarations.culturesAvailable
            If i = "auto" Then
                Me.cmbLanguage.Items.Add(New ctryItem(rsstrings.GetString("cCfgAutomaticLanguage"), "auto"))
            Else
                Dim ci As New Globalization.CultureInfo(i)
                Me.cmbLanguage.Items.Add(New ctryItem(ci.NativeName, i))
            End If

        Next
        ' An unknown language gives -1, which leaves the combo with no selection.
        ' cmbLanguage_LostFocus then keeps the stored language.
        Me.cmbLanguage.SelectedIndex = Array.IndexOf(culturesAvailable, localcfg.language)

        dgOperators.DataSource = Nothing
        ' Mono's grid rebuilds its columns when its window is made (the tab first shown): made here,
        ' before binding, the column settings below stay.
        Dim hGrid As IntPtr = dgOperators.Handle
        ' Assign Data
        dtLocal = dtServices.Copy
        ' With id as primary key, the table refuses a second row with the same id. OperatorsGrid
        ' reports that as a Commit DataError, which dgOperators_DataError answers.
        dtLocal.PrimaryKey = New DataColumn() {dtLocal.Columns("id")}
        dgOperators.DataSource = dtLocal
        dgOperators.Columns("virtual").Visible = False
        dgOperators.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        ' Column 2 holds the colour as a number. It is read-only and its text is transparent, so
        ' only the back colour painted in dgOperators_CellPainting shows; a double-click changes
        ' it.
        dgOperators.Columns(2).ReadOnly = True
        dgOperators.Columns(2).DefaultCellStyle.ForeColor = Color.Transparent
        dgOperators.Columns(2).DefaultCellStyle.SelectionForeColor = Color.Transparent
        dgOperators.AllowUserToResizeRows = False

        With dgOperators
            .RowHeadersVisible = False

            ' Columns 0, 2 and 3 are addressed by position, so these headers depend on the column
            ' order of dtServices.
            .Columns(0).HeaderCell.Value = rsstrings.GetString("cService")
            .Columns(2).HeaderCell.Value = rsstrings.GetString("cCustomColor")
            .Columns(3).HeaderCell.Value = rsstrings.GetString("cMccMnc")
        End With

        ' TT Options
        Me.chkBoxTTOpInfos.SetItemChecked(0, localcfg.chkbx_Operator)
        Me.chkBoxTTOpInfos.SetItemChecked(1, localcfg.chkbx_TypeNet)
        Me.chkBoxTTOpInfos.SetItemChecked(2, localcfg.chkbx_RfPower)
        Me.chkBoxTTOpInfos.SetItemChecked(3, localcfg.chkbx_Frequency)
        Me.chkBoxTTOpInfos.SetItemChecked(4, localcfg.chkbx_Channel)
        Me.chkBoxTTOpInfos.SetItemChecked(5, localcfg.chkbx_CellID)
        Me.chkBoxTTOpInfos.SetItemChecked(6, localcfg.chkbx_LAC)
        Me.chkBoxTTOpInfos.SetItemChecked(7, localcfg.chkbx_mmcmnc)
        Me.chkBoxTTOpInfos.SetItemChecked(8, localcfg.chkbx_RSRP)

        ' These radio buttons write localcfg only in their Click handlers. Setting Checked here
        ' raises no Click, so it does not change the configuration.
        If localcfg.filter_FromDown = True Then
            rbFromDown.Checked = True
            rbFromUp.Checked = False
        Else
            rbFromDown.Checked = False
            rbFromUp.Checked = True
        End If

        If localcfg.BarVertical = True Then
            rbVertical.Checked = True
            rbHorizontal.Checked = False
        Else
            rbVertical.Checked = False
            rbHorizontal.Checked = True
        End If
        If localcfg.FullScanMode = True Then
            rbtFullScan.Checked = True
            rbtChannelsScan.Checked = False
        Else
            rbtFullScan.Checked = False
            rbtChannelsScan.Checked = True
        End If

        ' Fills the contact boxes and fUserLogo from cKeyU, before init mode highlights the boxes.
        Decode64()
        If Initstatus = True Then
            btnOk.Text = rsstrings.GetString("btnNext")
            ToolTipOption.SetToolTip(btnOk, rsstrings.GetString("ctpNext"))

            ' Init mode keeps only the remaining tabs; btnOk_Click's SelectedIndex = 1 refers to
            ' these.
            tabContainer.TabPages.Remove(tabAestetical)
            tabContainer.TabPages.Remove(tabOperators)
            tabContainer.TabPages.Remove(TabToolTipServiceOpt)

            txtLicense.BackColor = Color.Yellow
            txCity.BackColor = Color.Yellow
            txAddress.BackColor = Color.Yellow
            txCompany.BackColor = Color.Yellow
            txZIP.BackColor = Color.Yellow
            txWWW.BackColor = Color.Yellow
            txEmail.BackColor = Color.Yellow
            txName.BackColor = Color.Yellow
            txSurname.BackColor = Color.Yellow
            txPhone.BackColor = Color.Yellow

        Else
            btnOk.Text = rsstrings.GetString("btnOK")
            ToolTipOption.SetToolTip(btnOk, rsstrings.GetString("ctpOk"))
        End If
    End Sub

    Private Sub btnFolderSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderSearch.Click

        ' Starts the browser at the stored folder, or at the user's Personal folder when the
        ' stored one does not exist.
        If Directory.Exists(localcfg.pathdata) = False Then
            fbDialog.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Else
            fbDialog.SelectedPath = localcfg.pathdata
        End If
        fbDialog.ShowDialog()
        ' The dialog result is not checked. After Cancel, SelectedPath still holds the preset
        ' folder, so pathdata stays the same, or becomes the Personal folder when the old path was
        ' missing.
        localcfg.pathdata = fbDialog.SelectedPath
        txtPath.Text = Me.CompactString(localcfg.pathdata, txtPath.Width, txtPath.Font, TextFormatFlags.PathEllipsis)
    End Sub

    Private Sub txtLicense_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicense.LostFocus
        ' Stored when the box loses focus, not on each keystroke.
        localcfg.cKeyRegistrationValue = txtLicense.Text
    End Sub

    Private Sub cmbLanguage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLanguage.LostFocus
        ' SelectedItem is an Object, so abbreviation is read late-bound from the ctryItem. With
        ' nothing selected, the stored language stays.
        If cmbLanguage.SelectedItem IsNot Nothing Then localcfg.language = cmbLanguage.SelectedItem.abbreviation
    End Sub

    Private Sub chkContextHelp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkContextHelp.CheckedChanged
        localcfg.ContextHelp = chkContextHelp.Checked
    End Sub

    ''' <summary>
    ''' Turns localcfg.CustomColours, decimal numbers separated by commas, into the 16-slot array
    ''' that ColorDialog.CustomColors takes. Values fill slots from 0 in order, and slots past the
    ''' list stay 0: 255,65280 gives {255, 65280, 0, ... 0}.
    ''' </summary>
    Public Function ParseAndLoadCustomColours() As Integer()
        Dim cus As String() = Split(localcfg.CustomColours, ",")
        Dim idx As Integer = 0
        Dim intout(15) As Integer

        If cus.Length > 0 Then
            For Each sv As String In cus
                intout(idx) = Convert.ToInt32(sv, 10)
                idx += 1
            Next
        End If
        Return intout
    End Function

    ''' <summary>
    ''' Inverse of ParseAndLoadCustomColours: joins every value with commas and adds no trailing
    ''' comma, so {255, 0} gives 255,0.
    ''' </summary>
    Public Function ParseAndSaveCustomColours(ByVal value() As Integer) As String
        Dim strout As String = ""
        Dim i As Integer = 0
        For i = 0 To value.Count - 1
            strout &= CStr(value(i))
            If i < value.Count - 1 Then strout += ","
        Next
        Return strout
    End Function

    ''' <summary>
    ''' Pattern shared by the colour buttons: load the custom colours into dlgColor, preset the
    ''' current colour, and apply the pick only on OK.
    ''' </summary>
    Private Sub btnFrameColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFrameColor.Click
        With dlgColor
            .CustomColors = ParseAndLoadCustomColours()
            .AllowFullOpen = True
            .FullOpen = True
            .Color = localcfg.FrameColor

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                localcfg.FrameColor = .Color
                btnFrameColor.BackColor = localcfg.FrameColor
            End If

            ' Saved after every close of the dialog, Cancel included, so custom colours defined in
            ' it are kept either way.
            localcfg.CustomColours = ParseAndSaveCustomColours(.CustomColors)
        End With

    End Sub

    Private Sub dgOperators_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgOperators.CellDoubleClick
        ' A new dialog is created each time. Only the colour column (2) opens it, but the custom
        ' colours are written back for any double-clicked cell; they come back unchanged when no
        ' dialog was shown.
        Dim dlg As New ColorDialog
        dlg.CustomColors = ParseAndLoadCustomColours()
        If e.ColumnIndex = 2 Then
            ' The cell stores the colour as a signed ARGB integer. For example, opaque red is
            ' 0xFFFF0000, stored as -65536. A row being added has none yet (DBNull, shown as "").
            dlg.Color = Color.FromArgb(CInt(Val(dgOperators(e.ColumnIndex, e.RowIndex).FormattedValue)))
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The back colour is set first and the stored number is then taken from it, so the
                ' value and the shown colour agree.
                dgOperators(e.ColumnIndex, e.RowIndex).Style.BackColor = dlg.Color
                dgOperators(e.ColumnIndex, e.RowIndex).Value = dgOperators(e.ColumnIndex, e.RowIndex).Style.BackColor.ToArgb
            End If
        End If
        localcfg.CustomColours = ParseAndSaveCustomColours(dlg.CustomColors)
    End Sub

    Private Sub dgOperators_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgOperators.CellPainting
        ' Paints the colour column from its stored ARGB number. Header cells (row -1), DBNull
        ' values and cNoColor keep the default back colour.
        If e.ColumnIndex = 2 And Not e.RowIndex = -1 Then
            If Not e.Value Is DBNull.Value Then
                If e.Value <> cNoColor Then
                    e.CellStyle.BackColor = Color.FromArgb(CInt(e.Value))
                End If
            End If
        End If
    End Sub

    Private Sub dgOperators_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgOperators.SelectionChanged
        ' Clearing the selection keeps cells from being drawn in selection colours, so the back
        ' colours of the colour column stay visible.
        dgOperators.ClearSelection()
    End Sub

    Private Sub dgOperators_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgOperators.DataError
        ' Handling DataError stops the grid's default error dialog. Only commit failures that
        ' carry an exception, as OperatorsGrid raises for a refused new row, show the uniqueness
        ' message; the others pass silently.
        If Not e.Exception Is Nothing Then
            If e.Context = DataGridViewDataErrorContexts.Commit Then
                MsgBox(rsstrings.GetString("cMCCMNCUnique"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
            End If
        End If
    End Sub

    Private Sub chkAutoAskUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoAskUpdate.CheckedChanged
        localcfg.AskAutoUpdate = chkAutoAskUpdate.Checked
    End Sub

    Private Sub chkBoxTTOpInfos_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkBoxTTOpInfos.ItemCheck
        ' ItemCheck fires before the item's state changes, so the new state is read from
        ' e.NewValue. Indexes follow the item order of mConfigSetLanguage, and Indeterminate
        ' counts as unchecked.
        Select Case e.Index
            Case 0
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_Operator = True
                Else
                    localcfg.chkbx_Operator = False
                End If

            Case 1
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_TypeNet = True
                Else
                    localcfg.chkbx_TypeNet = False
                End If
            Case 2
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_RfPower = True
                Else
                    localcfg.chkbx_RfPower = False
                End If

            Case 3
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_Frequency = True
                Else
                    localcfg.chkbx_Frequency = False
                End If

            Case 4
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_Channel = True
                Else
                    localcfg.chkbx_Channel = False
                End If

            Case 5
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_CellID = True
                Else
                    localcfg.chkbx_CellID = False
                End If

            Case 6
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_LAC = True
                Else
                    localcfg.chkbx_LAC = False
                End If

            Case 7
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_mmcmnc = True
                Else
                    localcfg.chkbx_mmcmnc = False
                End If

            Case 8
                If e.NewValue = CheckState.Checked Then
                    localcfg.chkbx_RSRP = True
                Else
                    localcfg.chkbx_RSRP = False
                End If

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Same steps as btnFrameColor_Click, for the graph background colour.
    ''' </summary>
    Private Sub btnBkColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkColor.Click
        With dlgColor
            .CustomColors = ParseAndLoadCustomColours()
            .AllowFullOpen = True
            .FullOpen = True
            .Color = localcfg.BkgGraphicsColour

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                localcfg.BkgGraphicsColour = .Color
                btnBkColor.BackColor = localcfg.BkgGraphicsColour
            End If

            localcfg.CustomColours = ParseAndSaveCustomColours(.CustomColors)
        End With
    End Sub

    ''' <summary>
    ''' Same steps as btnFrameColor_Click, for the first marker colour.
    ''' </summary>
    Private Sub btnMk1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMk1.Click
        With dlgColor
            .CustomColors = ParseAndLoadCustomColours()
            .AllowFullOpen = True
            .FullOpen = True
            .Color = localcfg.Marker1_colour

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                localcfg.Marker1_colour = .Color
                btnMk1.BackColor = localcfg.Marker1_colour
            End If

            localcfg.CustomColours = ParseAndSaveCustomColours(.CustomColors)
        End With
    End Sub

    ''' <summary>
    ''' Same steps as btnFrameColor_Click, for the second marker colour.
    ''' </summary>
    Private Sub btnMk2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMk2.Click
        With dlgColor
            .CustomColors = ParseAndLoadCustomColours()
            .AllowFullOpen = True
            .FullOpen = True
            .Color = localcfg.Marker2_colour

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                localcfg.Marker2_colour = .Color
                btnMk2.BackColor = localcfg.Marker2_colour
            End If

            localcfg.CustomColours = ParseAndSaveCustomColours(.CustomColors)
        End With
    End Sub

    Private Sub rbtChannelsScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtChannelsScan.Click
        localcfg.FullScanMode = False
    End Sub

    Private Sub rbtFullScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtFullScan.Click
        localcfg.FullScanMode = True
    End Sub

    Private Sub rbVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVertical.Click
        localcfg.BarVertical = True
    End Sub

    Private Sub rbHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbHorizontal.Click
        localcfg.BarVertical = False
    End Sub

    ''' <summary>
    ''' Builds the file filter from the installed GDI+ image encoders plus an all-files entry. The
    ''' chosen path is kept in fUserLogo, which Code64 saves on OK.
    ''' </summary>
    Private Sub btnLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dlg As New OpenFileDialog()
        With dlg
            Dim prevCodecName As String = String.Empty
            For Each encoder As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
                ' Substring(8) drops the first eight characters of the codec name, and Codec is
                ' replaced by the localized cCodecFile word. Built-in PNG Codec thus becomes PNG
                ' followed by that word.
                Dim codecName As String = encoder.CodecName.Substring(8).Replace("Codec", rsstrings.GetString("cCodecFile")).Trim()
                ' Each pass appends 'Name (ext)|ext'. prevCodecName is empty on the first pass and
                ' '|' afterwards, so pairs are separated without a leading bar; for PNG the
                ' pattern part is *.PNG.
                .Filter = String.Format("{0}{1}{2} ({3})|{3}", .Filter, prevCodecName, codecName, encoder.FilenameExtension)
                prevCodecName = "|"
            Next
            .Filter = String.Format("{0}{1}{2} ({3})|{3}", .Filter, prevCodecName, rsstrings.GetString("cAllFiles"), "*.*")
            .DefaultExt = ".png"
        End With
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fUserLogo = dlg.FileName
        End If
    End Sub

    Private Sub chkShowDebugData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowDebugData.CheckedChanged
        localcfg.ShowDebug = chkShowDebugData.Checked
    End Sub

    Private Sub tabContainer_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabContainer.Deselecting
        ' While the init-mode flag is set, every attempt to leave the current tab is cancelled.
        If bShallBeCancelled Then
            e.Cancel = True
        End If
    End Sub

    Private Sub chkShowInfoDataLoaded_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowInfoDataLoaded.CheckedChanged
        localcfg.ShowFileInfo = chkShowInfoDataLoaded.Checked
    End Sub

    Private Sub rbFromDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFromDown.Click
        localcfg.filter_FromDown = True
    End Sub

    Private Sub rbFromUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFromUp.Click
        localcfg.filter_FromDown = False
    End Sub

    ''' <summary>
    ''' Runs on every close, OK or Cancel. It suspends and at once resumes the CurrencyManager that
    ''' binds dgOperators to its table.
    ''' </summary>
    Private Sub fConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim currencyManager1 As CurrencyManager
        currencyManager1 = CType(Me.BindingContext(dgOperators.DataSource), CurrencyManager)
        ' Temporarily disable the BindingManagerBase.
        currencyManager1.SuspendBinding()
        ' Re-enable the CurrencyManager. 
        currencyManager1.ResumeBinding()
    End Sub
End Class

''' <summary>
''' dgOperators. Mono's DataGridView, bound to a table, takes its new row away when the user enters it
''' and shows the table's added row last instead: the end of any cell edit in that row then counts as
''' the end of the new row, and the grid drops the row under the current cell and cancels the added one
''' (Tab or a click in the row killed the program). Under Mono the row is added above the new row when
''' the user starts editing, as .NET does, and goes into the table when the user leaves it; a refusal
''' (an id in use or missing) raises DataError and keeps the user in the row, a row left empty is dropped.
''' </summary>
Public Class OperatorsGrid
    Inherits DataGridView

    ''' <summary>
    ''' Under Mono the base call, and with it the UserAddedRow event, is skipped.
    ''' </summary>
    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        ' Mono's binding position (never the new row) has moved the current cell up: back to the new row.
        If OnMono Then CurrentCell = e.Row.Cells(CurrentCell.ColumnIndex) Else MyBase.OnUserAddedRow(e)
    End Sub

    Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
        ' AddNew gives a pending DataRowView (IsNew true), which SetCurrentCellAddressCore later
        ' commits or cancels when the user leaves the row.
        If OnMono AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = NewRowIndex Then BindingContext(DataSource).AddNew()
        Return MyBase.BeginEdit(selectAll)
    End Function

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        ' Non-null only on Mono, when the move leaves the current row for another one and that row
        ' is bound to a DataRowView.
        Dim added As DataRowView = If(OnMono AndAlso CurrentRow IsNot Nothing AndAlso rowIndex <> CurrentRow.Index, TryCast(CurrentRow.DataBoundItem, DataRowView), Nothing)
        ' Only a pending row from AddNew is handled here; moves away from stored rows go straight
        ' to the base.
        If added IsNot Nothing AndAlso added.IsNew Then
            ' A cell value that cannot be committed keeps the current cell, because returning
            ' False refuses the move.
            If Not EndEdit() Then Return False
            Try
                ' EndCurrentEdit puts the pending row into the table, where the id primary key and
                ' the column rules can throw.
                BindingContext(DataSource).EndCurrentEdit()
                ' Mono's grid shows one more row for the stored one.
                Rows.RemoveAt(NewRowIndex - 1)
            Catch ex As Exception When String.Concat(added.Row.ItemArray) = ""
                ' Left empty for a row above: dropped. The new row below it looks the same: the user stays.
                If rowIndex > CurrentRow.Index Then Return False
                ' Reached when the filter found every field empty (String.Concat renders DBNull as
                ' empty text) and the move goes up. CancelCurrentEdit discards the pending row,
                ' and the base then performs the move.
                BindingContext(DataSource).CancelCurrentEdit()
            Catch ex As Exception
                ' Any other failure, such as a duplicate id, is reported as a Commit error at the
                ' current cell and the move is refused. fConfig's dgOperators_DataError turns that
                ' error into the uniqueness message.
                OnDataError(False, New DataGridViewDataErrorEventArgs(ex, CurrentCell.ColumnIndex, CurrentCell.RowIndex, DataGridViewDataErrorContexts.Commit))
                Return False
            End Try
        End If
        ' Every move on .NET takes this path too.
        Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
    End Function
End Class

''' <summary>
''' A language of cmbLanguage: its name as shown and the culture it stands for.
''' </summary>
Public Class ctryItem
    Public ReadOnly Property text As String
    Public ReadOnly Property abbreviation As String

    Public Sub New(ByVal text As String, ByVal abbreviation As String)
        Me.text = text
        Me.abbreviation = abbreviation
    End Sub

    ''' <summary>
    ''' A ComboBox shows an item through ToString, so the language list displays text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return text
    End Function
End Class
