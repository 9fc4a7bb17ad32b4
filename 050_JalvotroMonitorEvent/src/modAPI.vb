Imports System.Runtime.InteropServices

''' <summary>
''' Windows service control manager API (advapi32), missing from the sources: the declarations that
''' ChangeStartType and GetServiceStartType call. advapi32 exists only on Windows; elsewhere every
''' call fails and the callers report the error.
''' </summary>
Public Module modAPI

    Public Enum ServiceControlManagerType As Integer
        SC_MANAGER_ALL_ACCESS = &HF003F
    End Enum

    Public Enum ACCESS_TYPE As Integer
        SERVICE_READ_ACCESS = &H20089
        SERVICE_ALL_ACCESS = &HF01FF
    End Enum

    <Flags()>
    Public Enum ServiceType As Integer
        SERVICE_WIN32_OWN_PROCESS = &H10
        SERVICE_INTERACTIVE_PROCESS = &H100
    End Enum

    Public Enum ServiceErrorControl As Integer
        SERVICEERRORCONTROL_NO_CHANGE = -1
    End Enum

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SC_ACTION
        Public Type As Integer
        Public Delay As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure SERVICE_FAILURE_ACTIONS
        Public dwResetPeriod As Integer
        Public lpRebootMsg As String
        Public lpCommand As String
        Public cActions As Integer
        Public lpsaActions As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure QUERY_SERVICE_CONFIG
        Public dwServiceType As Integer
        Public dwStartType As Integer
        Public dwErrorControl As Integer
        Public lpBinaryPathName As IntPtr
        Public lpLoadOrderGroup As IntPtr
        Public dwTagId As Integer
        Public lpDependencies As IntPtr
        Public lpServiceStartName As IntPtr
        Public lpDisplayName As IntPtr
    End Structure

    <DllImport("advapi32.dll", EntryPoint:="OpenSCManagerW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function OpenSCManager(ByVal machineName As String, ByVal databaseName As String, ByVal desiredAccess As Integer) As IntPtr
    End Function

    <DllImport("advapi32.dll", EntryPoint:="OpenServiceW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function OpenService(ByVal hSCManager As IntPtr, ByVal serviceName As String, ByVal desiredAccess As Integer) As IntPtr
    End Function

    <DllImport("advapi32.dll", EntryPoint:="ChangeServiceConfigW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function ChangeServiceConfig(ByVal hService As IntPtr, ByVal serviceType As Integer, ByVal startType As Integer,
                                        ByVal errorControl As Integer, ByVal binaryPathName As String, ByVal loadOrderGroup As String,
                                        ByVal tagId As IntPtr, ByVal dependencies As String, ByVal serviceStartName As String,
                                        ByVal password As String, ByVal displayName As String) As Boolean
    End Function

    <DllImport("advapi32.dll", EntryPoint:="QueryServiceConfigW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Public Function QueryServiceConfig(ByVal hService As IntPtr, ByVal serviceConfig As IntPtr, ByVal bufSize As Integer, ByRef bytesNeeded As Integer) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Public Function LockServiceDatabase(ByVal hSCManager As IntPtr) As IntPtr
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Public Function UnlockServiceDatabase(ByVal scLock As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Public Function CloseServiceHandle(ByVal hSCObject As IntPtr) As Boolean
    End Function

End Module
