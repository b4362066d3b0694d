Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class fMain
    Inherits Form

    ''' <summary>
    ''' Mirrors the Win32 DEV_BROADCAST_DEVICEINTERFACE layout. Sequential layout keeps field order,
    ''' so the fields must not be reordered or retyped.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Class DEV_BROADCAST_DEVICEINTERFACE
        Public dbcc_size As Integer
        Public dbcc_devicetype As Integer
        Public dbcc_reserved As Integer
        Public dbcc_classguid As Guid
        ''' <summary>
        ''' Windows declares this as a one-character array at the start of a variable-length name,
        ''' so this field holds only the first UTF-16 character. The rest lies past the end of the
        ''' class.
        ''' </summary>
        Public dbcc_name As Short
    End Class

    ''' <summary>
    ''' The wParam codes that Windows sends with WM_DEVICECHANGE. The values must match the system
    ''' constants, and their order here has no meaning.
    ''' </summary>
    Public Enum WM_DEVICECHANGE_WPPARAMS
        DBT_CONFIGCHANGECANCELED = &H19 ' A request to change the current configuration (dock or undock) has been canceled.
        DBT_CONFIGCHANGED = &H18 ' The current configuration has changed, due to a dock or undock.
        DBT_CUSTOMEVENT = &H8006 ' A custom event has occurred.
        DBT_DEVICEARRIVAL = &H8000 ' A device or piece of media has been inserted and is now available.
        DBT_DEVICEQUERYREMOVE = &H8001 ' Permission is requested to remove a device or piece of media. Any application can deny this request and cancel the removal.
        DBT_DEVICEQUERYREMOVEFAILED = &H8002 ' A request to remove a device or piece of media has been canceled.
        DBT_DEVICEREMOVECOMPLETE = &H8004 ' A device or piece of media has been removed.
        DBT_DEVICEREMOVEPENDING = &H8003 ' A device or piece of media is about to be removed. Cannot be denied.
        DBT_DEVICETYPESPECIFIC = &H8005 ' A device-specific event has occurred.
        DBT_DEVNODES_CHANGED = &H7 ' A device has been added to or removed from the system.
        DBT_QUERYCHANGECONFIG = &H17 ' Permission is requested to change the current configuration (dock or undock).
        DBT_USERDEFINED = &HFFFF ' The meaning of this message is user-defined.
    End Enum

    ''' <summary>
    ''' Common header that begins every DEV_BROADCAST_* block. dbch_devicetype tells which full
    ''' structure to read from the same pointer, so read this header first.
    ''' </summary>
    Public Structure DEV_BROADCAST_HDR
        ' This is the header.
        Public dbch_size As Integer
        Public dbch_devicetype As Integer
        Public dbch_reserved As Integer
    End Structure

    ''' <summary>
    ''' Mirrors the Win32 TVITEM layout. The mask field decides which of the other fields Windows
    ''' reads or fills.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure TVITEM

#Region "Public Fields"
        Public mask As Integer
        ''' <summary>
        ''' IntPtr keeps handle and pointer fields the right width in both 32-bit and 64-bit
        ''' processes.
        ''' </summary>
        Public hItem As IntPtr
        Public state As Integer
        Public stateMask As Integer
        ''' <summary>
        ''' With CharSet.Auto this marshals as a Unicode string pointer. cchTextMax counts
        ''' characters, not bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpszText As String
        Public cchTextMax As Integer
        Public iImage As Integer
        Public iSelectedImage As Integer
        Public cChildren As Integer
        Public lParam As IntPtr
#End Region
    End Structure

End Class
