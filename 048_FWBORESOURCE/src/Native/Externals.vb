' Missing own code of the product, written from its callers (Native/CustomPaperSizeManager,
' Native/DevmodeManager, CLSFW_PRINTER): the Windows print spooler declarations (winspool.drv) and the
' DEVMODE helpers. They are the documented Windows API; on a machine without the spooler the calls fail
' and the callers report it (CustomPaperSizeManager already refuses any platform but Win32NT).
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Public Module Externals

    Public Enum PRINTER_ACCESS_MASK As Integer
        PRINTER_ACCESS_ADMINISTER = &H4
        PRINTER_ACCESS_USE = &H8
    End Enum

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure PRINTER_DEFAULTS
        Public pDatatype As IntPtr
        Public pDevMode As IntPtr
        Public DesiredAccess As PRINTER_ACCESS_MASK
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SIZEL
        Public Width As Integer
        Public Height As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECTL
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure FORM_INFO_1
        Public Flags As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public pFormName As String
        Public Size As SIZEL
        Public ImageableArea As RECTL
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure PRINTER_INFO_2
        Public pServerName As IntPtr
        Public pPrinterName As IntPtr
        Public pShareName As IntPtr
        Public pPortName As IntPtr
        Public pDriverName As IntPtr
        Public pComment As IntPtr
        Public pLocation As IntPtr
        Public pDevMode As IntPtr
        Public pSepFile As IntPtr
        Public pPrintProcessor As IntPtr
        Public pDatatype As IntPtr
        Public pParameters As IntPtr
        Public pSecurityDescriptor As IntPtr
        Public Attributes As Integer
        Public Priority As Integer
        Public DefaultPriority As Integer
        Public StartTime As Integer
        Public UntilTime As Integer
        Public Status As Integer
        Public cJobs As Integer
        Public AveragePPM As Integer
    End Structure

    <DllImport("winspool.drv", EntryPoint:="OpenPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function OpenPrinter(ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByRef pDefault As PRINTER_DEFAULTS) As Boolean
    End Function

    <DllImport("winspool.drv", SetLastError:=True)>
    Public Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="EnumFormsW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function EnumForms(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pForm As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="GetFormW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function GetForm(ByVal hPrinter As IntPtr, ByVal pFormName As String, ByVal Level As Integer, ByVal pForm As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="AddFormW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function AddForm(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByRef pForm As FORM_INFO_1) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="DeleteFormW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function DeleteForm(ByVal hPrinter As IntPtr, ByVal pFormName As String) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="GetPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function GetPrinter(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="SetPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function SetPrinter(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal Command As Integer) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="DocumentPropertiesW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function DocumentProperties(ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, ByVal pDeviceName As String, ByVal pDevModeOutput As IntPtr, ByVal pDevModeInput As IntPtr, ByVal fMode As Integer) As Integer
    End Function

End Module

Namespace Native

    ''' <summary>The public part of the Windows DEVMODE structure (Unicode).</summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Friend Structure DEVMODE
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public dmDeviceName As String
        Public dmSpecVersion As Short
        Public dmDriverVersion As Short
        Public dmSize As Short
        Public dmDriverExtra As Short
        Public dmFields As Integer
        Public dmOrientation As Short
        Public dmPaperSize As Short
        Public dmPaperLength As Short
        Public dmPaperWidth As Short
        Public dmScale As Short
        Public dmCopies As Short
        Public dmDefaultSource As Short
        Public dmPrintQuality As Short
        Public dmColor As Short
        Public dmDuplex As Short
        Public dmYResolution As Short
        Public dmTTOption As Short
        Public dmCollate As Short
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public dmFormName As String
        Public dmLogPixels As Short
        Public dmBitsPerPel As Integer
        Public dmPelsWidth As Integer
        Public dmPelsHeight As Integer
        Public dmDisplayFlags As Integer
        Public dmDisplayFrequency As Integer
        Public dmICMMethod As Integer
        Public dmICMIntent As Integer
        Public dmMediaType As Integer
        Public dmDitherType As Integer
        Public dmReserved1 As Integer
        Public dmReserved2 As Integer
        Public dmPanningWidth As Integer
        Public dmPanningHeight As Integer
    End Structure

    ''' <summary>Reads the settings of a DEVMODE; a field the driver does not mark in dmFields gives the default.</summary>
    Friend Module Extract
        Private Const DM_ORIENTATION As Integer = &H1
        Private Const DM_PAPERSIZE As Integer = &H2
        Private Const DM_DEFAULTSOURCE As Integer = &H200
        Private Const DM_DUPLEX As Integer = &H1000
        Private Const DM_COLLATE As Integer = &H8000

        Public Function PaperSize(ByVal dm As DEVMODE) As CLSFW_PUBLICENUM.EnumPaperSize
            Return If((dm.dmFields And DM_PAPERSIZE) <> 0, CType(dm.dmPaperSize, CLSFW_PUBLICENUM.EnumPaperSize), CLSFW_PUBLICENUM.EnumPaperSize.A4)
        End Function

        Public Function PaperSource(ByVal dm As DEVMODE) As CLSFW_PUBLICENUM.EnumPaperSource
            Return If((dm.dmFields And DM_DEFAULTSOURCE) <> 0, CType(dm.dmDefaultSource, CLSFW_PUBLICENUM.EnumPaperSource), CLSFW_PUBLICENUM.EnumPaperSource.AUTO)
        End Function

        Public Function Duplex(ByVal dm As DEVMODE) As CLSFW_PUBLICENUM.EnumDuplex
            Return If((dm.dmFields And DM_DUPLEX) <> 0, CType(dm.dmDuplex, CLSFW_PUBLICENUM.EnumDuplex), CLSFW_PUBLICENUM.EnumDuplex.DEFAULTDUPLEX)
        End Function

        Public Function Orientation(ByVal dm As DEVMODE) As CLSFW_PUBLICENUM.EnumPaperOrientation
            Return If((dm.dmFields And DM_ORIENTATION) <> 0, CType(dm.dmOrientation, CLSFW_PUBLICENUM.EnumPaperOrientation), CLSFW_PUBLICENUM.EnumPaperOrientation.PORTRAIT)
        End Function

        Public Function Collate(ByVal dm As DEVMODE) As Boolean
            Return (dm.dmFields And DM_COLLATE) <> 0 AndAlso dm.dmCollate = 1
        End Function
    End Module

    Friend Module Helper
        ''' <summary>Copies Size bytes from unmanaged memory into a new array.</summary>
        Public Function Copy(ByVal Source As IntPtr, ByVal Size As Integer) As Byte()
            Dim data(Size - 1) As Byte
            Marshal.Copy(Source, data, 0, Size)
            Return data
        End Function
    End Module

    ''' <summary>Frees memory taken with Marshal.AllocHGlobal when the Using block ends.</summary>
    Friend NotInheritable Class SafeUnmanagedMemoryHandle
        Inherits SafeHandleZeroOrMinusOneIsInvalid

        Public Sub New(ByVal Memory As IntPtr)
            MyBase.New(True)
            SetHandle(Memory)
        End Sub

        Protected Overrides Function ReleaseHandle() As Boolean
            Marshal.FreeHGlobal(handle)
            Return True
        End Function
    End Class

End Namespace
