''' <summary>
''' Bundles application, database, window-position and machine settings into one value type; because
''' it is a Structure, assigning it to another variable copies every field rather than sharing one
''' instance.
''' </summary>
Public Structure udtDefaults
    Public AppName As String
    Public AppPath As String
    Public AppData As String
    Public DBProvider As String
    Public DBServer As String
    Public DBName As String
    Public DBTimeOut As Integer
    Public DecChar As String
    Public DevMode As Boolean
    Public FormState As String
    Public FormTop As Integer
    Public FormLeft As Integer
    Public FormHeight As Integer
    Public FormWidth As Integer
    Public IniFile As String
    Public IniXML As String
    Public LicFile As String
    Public LicProductID As Integer
    Public PCIPAdress As String
    Public PCMACAdress As String
    Public PCName As String
    Public UserName As String
End Structure

Public Structure udtScreen
    Public BorderWidth As Integer
    Public TitlebarHeight As Integer
    Public Height As Integer
    Public Width As Integer
End Structure

''' <summary>
''' Years through Seconds hold whole-number parts, while TotalDays and TotalYears are Doubles and
''' can therefore carry a fractional span such as 1.5 days.
''' </summary>
Public Structure udtTimeDiff
    Public Years As Integer
    Public Months As Integer
    Public Days As Integer
    Public Hours As Integer
    Public Minutes As Integer
    Public Seconds As Integer
    Public TotalDays As Double
    Public TotalYears As Double
End Structure

''' <summary>
''' Pairs a display name with its integer value, for example Name "Fixed" with Value 3.
''' </summary>
Public Structure udtEnum
    Public Name As String
    Public Value As Integer
End Structure

''' <summary>
''' For GetLastInputInfo: cbSize must hold the structure size (8), dwTime gets the tick count of
''' the last input.
''' </summary>
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
Public Structure LASTINPUTINFO
    Public cbSize As Integer
    Public dwTime As Integer
End Structure

''' <summary>
''' setupapi structures of the SetupDi declares in Basics. cbSize must hold the structure size.
''' </summary>
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
Public Structure SP_DEVICE_INTERFACE_DATA
    ''' <summary>
    ''' Reserved is an IntPtr, so the native size differs by process bitness: 4+16+4+4 gives 28
    ''' bytes in a 32-bit process, and 4+16+4+4 padding+8 gives 32 bytes in a 64-bit one.
    ''' </summary>
    Public cbSize As Integer
    Public InterfaceClassGuid As Guid
    Public Flags As Integer
    Public Reserved As IntPtr
End Structure

<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Ansi)>
Public Structure SP_DEVICE_INTERFACE_DETAIL_DATA
    Public cbSize As Integer
    ''' <summary>
    ''' ByValTStr with SizeConst 256 marshals DevicePath as an inline ANSI buffer, so at most 255
    ''' characters plus the terminator are returned.
    ''' </summary>
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=256)>
    Public DevicePath As String
End Structure

<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
Public Structure SP_DEVINFO_DATA
    ''' <summary>
    ''' Like SP_DEVICE_INTERFACE_DATA, the trailing IntPtr makes this 28 bytes in 32-bit processes
    ''' and 32 bytes in 64-bit ones.
    ''' </summary>
    Public cbSize As Integer
    Public ClassGuid As Guid
    Public DevInst As Integer
    Public Reserved As IntPtr
End Structure

''' <summary>
''' Drive types as Windows' GetDriveType numbers them (DRIVE_UNKNOWN 0 … DRIVE_RAMDISK 6).
''' </summary>
Public Enum eDriveType
    Unknown = 0
    NoRootDir = 1
    Removable = 2
    Fixed = 3
    Remote = 4
    CDROM = 5
    Ram = 6
End Enum
