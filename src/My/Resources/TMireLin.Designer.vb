Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class TMireLin
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TMireLin.TMireLin", GetType(TMireLin).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string with the company name.
        '''</summary>
        Friend Shared ReadOnly Property cCompany() As String
            Get
                Return ResourceManager.GetString("cCompany", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Connect to {0}....
        '''</summary>
        Friend Shared ReadOnly Property cModuleConnect() As String
            Get
                Return ResourceManager.GetString("cModuleConnect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Currently module is disconnected, press SCAN to connect..
        '''</summary>
        Friend Shared ReadOnly Property cNoModuleConnections() As String
            Get
                Return ResourceManager.GetString("cNoModuleConnections", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to MireLin.
        '''</summary>
        Friend Shared ReadOnly Property cSoftwareName() As String
            Get
                Return ResourceManager.GetString("cSoftwareName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Colors.
        '''</summary>
        Friend Shared ReadOnly Property dlg_mConfigColors() As String
            Get
                Return ResourceManager.GetString("dlg_mConfigColors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to General.
        '''</summary>
        Friend Shared ReadOnly Property dlg_mConfigGeneral() As String
            Get
                Return ResourceManager.GetString("dlg_mConfigGeneral", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Configure.
        '''</summary>
        Friend Shared ReadOnly Property dlg_mConfigName() As String
            Get
                Return ResourceManager.GetString("dlg_mConfigName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Filters.
        '''</summary>
        Friend Shared ReadOnly Property grp_OperatorList() As String
            Get
                Return ResourceManager.GetString("grp_OperatorList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to About....
        '''</summary>
        Friend Shared ReadOnly Property mAbout() As String
            Get
                Return ResourceManager.GetString("miAbout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to About Help.
        '''</summary>
        Friend Shared ReadOnly Property mAboutHelp() As String
            Get
                Return ResourceManager.GetString("miAboutHelp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Help.
        '''</summary>
        Friend Shared ReadOnly Property miHelp() As String
            Get
                Return ResourceManager.GetString("miAboutBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Configure.
        '''</summary>
        Friend Shared ReadOnly Property mConfigure() As String
            Get
                Return ResourceManager.GetString("miConfigure", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Configure Options....
        '''</summary>
        Friend Shared ReadOnly Property mConfigureOptions() As String
            Get
                Return ResourceManager.GetString("miOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Exit.
        '''</summary>
        Friend Shared ReadOnly Property mExit() As String
            Get
                Return ResourceManager.GetString("miExit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File.
        '''</summary>
        Friend Shared ReadOnly Property mFile() As String
            Get
                Return ResourceManager.GetString("miFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Export.
        '''</summary>
        Friend Shared ReadOnly Property mFileOpen() As String
            Get
                Return ResourceManager.GetString("miFileOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save As....
        '''</summary>
        Friend Shared ReadOnly Property mFileSaveAs() As String
            Get
                Return ResourceManager.GetString("miFileSaveAs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Print.
        '''</summary>
        Friend Shared ReadOnly Property mPrint() As String
            Get
                Return ResourceManager.GetString("miPrint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Scan.
        '''</summary>
        Friend Shared ReadOnly Property mScan() As String
            Get
                Return ResourceManager.GetString("miScan", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
