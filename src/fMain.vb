' Builds the main window's startup state: it installs global exception handlers and copies
' persisted registry settings into the shared Config object. It then prepares the data the form
' needs (bands, services and the graph's measurement range). The order matters: settings are read
' before the culture check, and the decimal separator is taken afterwards so it reflects the
' culture that results. The form also declares Win32 interop for tree-view item state and
' device-change notifications. HideCheckBox uses the tree-view interop to strip a single node's
' checkbox.
Imports System.Management
Imports System.Drawing.Printing
Imports System.Threading
Imports System.ComponentModel
Imports System.Globalization


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TVIF_STATE tells TVM_SETITEM to apply only the state and stateMask members of TVITEM,
    ''' leaving text and images untouched.
    ''' </summary>
    Public Const TVIF_STATE As Integer = &H8
    ''' <summary>
    ''' State-image index bits 12 to 15; clearing them to index 0 removes the node's state image,
    ''' which is what draws its checkbox.
    ''' </summary>
    Public Const TVIS_STATEIMAGEMASK As Integer = &HF000
    Public Const TV_FIRST As Integer = &H1100
    ''' <summary>
    ''' &amp;H1100 + 63 = &amp;H113F, the Unicode form of the set-item message.
    ''' </summary>
    Public Const TVM_SETITEM As Integer = TV_FIRST + 63

    Dim TREEVIEWPADDING = 10
    Dim gid As New System.Guid("{004f0043-004d-0031-3200-000000000000}")

    ''' <summary>
    ''' Device-change broadcasts arrive as this window message; the DBT type values below identify
    ''' which header kind a broadcast carries.
    ''' </summary>
    Dim WM_DEVICECHANGE As Integer = &H219
    Dim DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
    Dim DBT_DEVTYP_PORT As Integer = 3
    ''' <summary>
    ''' Zero tells RegisterDeviceNotification that the recipient handle is a window, so
    ''' notifications come as window messages.
    ''' </summary>
    Dim DEVICE_NOTIFY_WINDOW_HANDLE As Integer = &H0
    Dim tmSchedulator As Integer = 0
    Dim cProg As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles receive these controls' events; assigning a
    ''' new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents sfDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTipOption As System.Windows.Forms.ToolTip
    Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAskForUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpParam As System.Windows.Forms.GroupBox
    Friend WithEvents numUpDownMK1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkMK1 As System.Windows.Forms.CheckBox
    Friend WithEvents numUpDownMK2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkMK2 As System.Windows.Forms.CheckBox
    Friend WithEvents miExportData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssStopScan As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tDoWorkTimer As System.Windows.Forms.Timer
    Friend WithEvents tssIconConnected As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ttsLabelEmpty As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ttsNextLabelEmpty As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tvListOfOptions As MyTreeView
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents SplitArea As SpContainerExt
    Friend WithEvents tlpSelector As TableLayoutPanel
    Friend WithEvents grpMarkers As GroupBox
    Friend WithEvents chart700 As DataVisualization.Charting.Chart
    Friend WithEvents ldBmMarker2 As Label
    Friend WithEvents ldBmMarker1 As Label
    Friend WithEvents prtDoc As PrintDocument
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsProgressBar As usercontrol.MyToolStripProgressBar
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tssExternalWeb As ToolStripButton
    Friend WithEvents miExternalWeb As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tssMakePDF As ToolStripButton
    Friend WithEvents tssIMEI As ToolStripStatusLabel
    Friend WithEvents tssChangeHeader As ToolStripButton
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents miChangeHeader As ToolStripMenuItem
    Friend WithEvents miFactorySetup As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator

    ''' <summary>
    ''' Synchronous: the call returns only after the tree view has processed the message.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr,
        ByVal Msg As UInt32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' Returns a notification handle, or zero on failure; each nonzero handle must later be
    ''' released with UnregisterDeviceNotification.
    ''' </summary>
    Declare Auto Function RegisterDeviceNotification Lib "user32.dll" Alias "RegisterDeviceNotification" _
     (ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Integer) As IntPtr

    Declare Function UnregisterDeviceNotification Lib "user32.dll" (ByVal Handle As IntPtr) As Boolean

    ''' <summary>
    ''' Runs for unhandled exceptions on any thread of the domain, showing the message and then the
    ''' stack trace in two separate boxes; it cannot prevent termination when the runtime is already
    ''' ending the process.
    ''' </summary>
    Private Sub MYExnHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim ex As Exception
        ex = e.ExceptionObject
        MsgBox(ex.Message)
        MsgBox(ex.StackTrace)
    End Sub

    ''' <summary>
    ''' With a handler attached, Windows Forms routes UI-thread exceptions here instead of its
    ''' default dialog, and the message loop keeps running afterwards.
    ''' </summary>
    Private Sub MYThreadHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        MsgBox(e.Exception.Message)
        MsgBox(e.Exception.StackTrace)
    End Sub

    ''' <summary>
    ''' The node must already belong to a tree view with a created handle, since both node.Handle
    ''' and node.TreeView.Handle are sent to the control.
    ''' </summary>
    Private Sub HideCheckBox(ByVal node As TreeNode)
        Dim tvi As New TVITEM()
        tvi.hItem = node.Handle
        tvi.mask = TVIF_STATE
        tvi.stateMask = TVIS_STATEIMAGEMASK
        tvi.state = 0
        ' TVITEM is copied into unmanaged memory because SendMessage takes a raw pointer as
        ' lParam.
        Dim lParam As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(tvi))
        ' False because the new buffer holds no previous structure to release.
        Runtime.InteropServices.Marshal.StructureToPtr(tvi, lParam, False)
        SendMessage(node.TreeView.Handle, TVM_SETITEM, IntPtr.Zero, lParam)
        ' Freeing right after the call is possible because SendMessage has already finished
        ' reading the buffer.
        Runtime.InteropServices.Marshal.FreeHGlobal(lParam)
    End Sub

    Public Sub New()

        ' Questa chiamata è richiesta da Progettazione Windows Form.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        InitializeComponent()
        ' Registered after InitializeComponent, so exceptions raised while building the controls
        ' do not reach these handlers.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf MYExnHandler
        AddHandler Application.ThreadException, AddressOf MYThreadHandler

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        'Carica l'opzione delle barre verticali
        clRegKey.CheckSubKey()

        ' ReadKey's second argument is the value used when the registry entry is absent.
        Config.IsFirstAppStarted = True
        Config.BarVertical = clRegKey.ReadKey("Vertical mode", False)
        Config.language = clRegKey.ReadKey("Language", "auto")
        Config.cKeyRegistrationValue = clRegKey.ReadKey("Key", 0)
        Config.pathdata = clRegKey.ReadKey("Data Path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
        Config.ContextHelp = clRegKey.ReadKey("Context Help", True)
        ' Colours are stored as ARGB integers; Color.FromArgb rebuilds them, defaulting to
        ' LightGray's ARGB value.
        Config.FrameColor = Color.FromArgb(clRegKey.ReadKey("Frame color", Color.LightGray.ToArgb))
        Config.ShowVirtual = clRegKey.ReadKey("Show virtual", True)
        Config.AskAutoUpdate = clRegKey.ReadKey("Auto Check Update", True)
        Config.ShowDebug = clRegKey.ReadKey("Set Debug mode", False)
        Config.BkgGraphicsColour = Color.FromArgb(clRegKey.ReadKey("Background graphics colour", Color.White.ToArgb))
        Config.Marker1_colour = Color.FromArgb(clRegKey.ReadKey("Marker 1 colour", Color.Black.ToArgb))
        Config.Marker2_colour = Color.FromArgb(clRegKey.ReadKey("Marker 2 colour", Color.Yellow.ToArgb))
        Config.FullScanMode = clRegKey.ReadKey("Full scan mode", True)
        Config.WebLink = clRegKey.ReadKey("WebLink", "https://www.vendor.example/ita/Prodotti/SISTEMI-PER-TELEFONIA-MOBILE")
        Config.ShowFileInfo = clRegKey.ReadKey("Show file info", True)
        ' The default is sixteen identical comma-separated values, one per custom colour slot.
        Config.CustomColours = clRegKey.ReadKey("Custom colours", "16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215,16777215")
        Config.AddShadows = clRegKey.ReadKey("Shadows", True)
        Config.ScheduleUpdTimer = clRegKey.ReadKey("schedule check update", 0)

        'Abilita/disabilita la tooltip
        Me.ToolTipOption.Active = Config.ContextHelp
        ' Referring to the default instances of fConfig and fAboutBox creates them if needed, so
        ' their tooltips follow the same setting as this form.
        fConfig.ToolTipOption.Active = Config.ContextHelp
        fAboutBox.ToolTipOption.Active = Config.ContextHelp

        ' Reset before InitProjectData so that project initialisation starts from an unzoomed
        ' graph.
        Config.GraphZoomed = 0
        InitProjectData()

        Config.opeTestMode = cModule_OperativeMode

        'Inizializzo la variabile
        Config.isfWaitingLoaded = False

        'LEVEL - Gestisco il path del file di default da cuui poassare le diverse versioni XML
        cXmlPathDefault = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) + "\services"

        'Carica l'impostazione delle tabelle
        Config.chkbx_Operator = clRegKey.ReadKey("TTP Operator", True)
        ' Each TTP entry controls whether a table column is shown; operator, network, RF power,
        ' channel and cell ID default to visible.
        Config.chkbx_TypeNet = clRegKey.ReadKey("TTP_Network", True)
        Config.chkbx_RfPower = clRegKey.ReadKey("TTP_RfPower", True)
        Config.chkbx_RSRP = clRegKey.ReadKey("TTP_RSRP", False)
        Config.chkbx_Quality = clRegKey.ReadKey("TTP_Quality", False)
        Config.chkbx_Frequency = clRegKey.ReadKey("TTP_Frequency", False)
        Config.chkbx_Channel = clRegKey.ReadKey("TTP_Channel", True)
        Config.chkbx_LAC = clRegKey.ReadKey("TTP_LAC", False)
        Config.chkbx_CellID = clRegKey.ReadKey("TTP_CellID", True)
        Config.chkbx_mmcmnc = clRegKey.ReadKey("TTP_MMC+MNC", False)
        Config.filter_FromDown = clRegKey.ReadKey("Filter graph from down to up", False)

        'Verify if culture setting is the correct one in witch the program was compiled
        fCheckAndSetRESXCulture()

        'Carica il rappresentante del separatore dei decimali
        Config.DecimalSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        'Prepare Dataset
        dsSoftwareParams.Clear()

        'Carica gli intervalli delle bande
        LoadBands()

        'Carica i servizi
        LoadServicesDS()

        'Realtivo al grafico
        LoadGraphicsRange() 'Preleva l'intervallo in ordinata del grafico che riguarda le misure (per ora è STATIC)

        ' Affects the rendering of common controls whose handles are created after this call.
        System.Windows.Forms.Application.EnableVisualStyles()

    End Sub

End Class
