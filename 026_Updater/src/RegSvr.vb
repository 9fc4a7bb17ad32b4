Imports System.Runtime.InteropServices

''' <summary>
''' Calls the registration entry points of COM libraries and ActiveX controls. It also runs external
''' commands. Dispose frees the library kept in hLib.
''' </summary>
Public Class RegSvr
    Implements IDisposable

    ' DllEntryPoint.
    Friend Const PROC_REG As String = "DllRegisterServer"
    ''' <summary>
    ''' Self-registering COM libraries export these names. They are looked up by their exact ANSI
    ''' name.
    ''' </summary>
    Friend Const PROC_UNREG As String = "DllUnregisterServer"

#Region " CreateProcess "

    '
    ' This module allows the application to execute other external programs.
    '
    ' Declare the Win32 Constants.
    Friend Const WH_SHELL As Short = 10 ' Hook type for shell events.
    Friend Const NORMAL_PRIORITY_CLASS As Integer = (&H20) ' Begin executing in this
    '                                        ' class.
    Friend Const INFINITE As Short = -1        ' Trap for time out.
    ''' <summary>
    ''' WaitForSingleObject returns this value (0xFFFFFFFF) when the wait itself fails.
    ''' </summary>
    Public Const WAIT_FAILED As Integer = -1
    '
    ' Declare the new Structure type for the new API functions.
    '
    Friend Structure STARTUPINFO
        ''' <summary>
        ''' cb must hold the size of this structure before CreateProcess is called. ExecCmd sets it
        ''' with Len.
        ''' </summary>
        Dim cb As Integer
        Dim lpReserved As String
        Dim lpDesktop As String
        Dim lpTitle As String
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    ' Next Structure returns information about the new process.
    Friend Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessID As Integer
        Dim dwThreadID As Integer
    End Structure

    ' This Api function creates a new process and its primary thread.
    ' The new process runs in the security context of the calling process.
    Friend Declare Function CreateProcess Lib "kernel32" _
         Alias "CreateProcessA" _
         (ByVal lpAppName As String, ByVal lpCommandLine As String, _
          ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, _
          ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, _
          ByVal lpEnvironment As Integer, _
          ByVal lpCurrentDirectory As Integer, _
          ByRef lpStartupInfo As STARTUPINFO, _
          ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    ' Retrieves the termination status of the specified process.
    Friend Declare Function GetExitCodeProcess Lib "kernel32" _
         (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer

    ' Waits until the object is signaled or the time-out elapses.
    Friend Declare Function WaitForSingleObject Lib "kernel32" _
         (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    ' CloseHandle-stops referencing an object by its handle.
    Friend Declare Function CloseHandle Lib "kernel32" _
             (ByVal hObject As Integer) As Integer

    ' Get the exit (return) code of the thread (the value that Thread
    ' pass to their ExitThread call before they quit)
    Friend Declare Function GetExitCodeThread Lib "kernel32" _
        (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function FreeLibrary(
        ByVal hModule As IntPtr
    ) As Boolean
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
    Friend Shared Function GetProcAddress(
        ByVal hModule As IntPtr,
        ByVal procName As String
    ) As IntPtr
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function LoadLibrary(
        ByVal lpFileName As String
    ) As IntPtr
    End Function

    ' Declare created thread.
    ' Threads run in the address space of their parent process and have access to all
    ' of the parent process's global variables. A thread shares the parent process's
    ' process identifier, but it has its own thread identifier.
    Friend Declare Function CreateThread Lib "kernel32" _
     (ByRef lpThreadAttributes As Object, ByVal dwStackSize As Integer, _
     ByVal lpStartAddress As Integer, ByVal lParameter As Integer, _
      ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer

    ' Terminate thread.
    ' When a thread terminates, the ExitThread function deallocates the thread's stack,
    ' notifies any attached DLLs that the thread is terminating, and
    ' terminates the thread.
    Friend Declare Sub ExitThread Lib "kernel32" (ByVal dwExitCode As Integer)

    ' Terminate another thread by its handle.
    Friend Declare Function TerminateThread Lib "kernel32" _
        (ByVal hThread As Integer, ByVal dwExitCode As Integer) As Integer

#End Region


    ''' <summary>
    ''' Only the handle from the most recent CallPointerMethod call is kept here. Dispose frees only
    ''' that one.
    ''' </summary>
    Private hLib As IntPtr
    ''' <summary>
    ''' Matches the entry point signature: no arguments, with the result returned as an Integer.
    ''' </summary>
    Friend Delegate Function PointerToMethodInvoker() As Integer

    ''' <summary>
    ''' Runs the export synchronously on the calling thread. The library stays loaded until Dispose,
    ''' so the export's code remains mapped while it runs.
    ''' </summary>
    Private Sub CallPointerMethod(ByVal methodName As String, ByVal filePath As String)

        hLib = LoadLibrary(filePath)

        If (IntPtr.Zero = hLib) Then
            ' The error is read straight after the failed call, before any other API call can
            ' overwrite it.
            Dim lastWin32Error As Integer = System.Runtime.InteropServices.Marshal.GetLastWin32Error()
            Throw New System.ComponentModel.Win32Exception(lastWin32Error, "Failed to load library.")
        End If

        Dim procAddress As IntPtr = GetProcAddress(hLib, methodName)
        If (IntPtr.Zero = procAddress) Then
            Throw New System.ComponentModel.Win32Exception(System.Runtime.InteropServices.Marshal.GetLastWin32Error())
        End If

        ' The delegate is valid only while hLib stays loaded.
        Dim methodInvoker As PointerToMethodInvoker = System.Runtime.InteropServices.Marshal.GetDelegateForFunctionPointer(procAddress, GetType(PointerToMethodInvoker))
        System.Runtime.InteropServices.Marshal.ThrowExceptionForHR(methodInvoker())

    End Sub

    Public Sub RegisterComDLL(ByVal filePath As String)
        ' Only file names that contain zHexUniControls42.ocx take the threaded path with
        ' unicows.dll. The match is case-sensitive, so a name with different casing is called
        ' directly.
        If System.IO.Path.GetFileName(filePath).Trim.IndexOf("zHexUniControls42.ocx") > -1 Then
            RegisterUnRegisterActiveXComponent(filePath, PROC_REG)
        Else
            CallPointerMethod(PROC_REG, filePath)
        End If
    End Sub

    Public Sub UnRegisterComDLL(ByVal filePath As String)
        If System.IO.Path.GetFileName(filePath).Trim.IndexOf("zHexUniControls42.ocx") > -1 Then
            RegisterUnRegisterActiveXComponent(filePath, PROC_UNREG)
        Else
            CallPointerMethod(PROC_UNREG, filePath)
        End If
    End Sub

    ''' <summary>
    ''' A missing export or a failed thread creation returns silently and throws nothing. A failed
    ''' load or a failed wait throws.
    ''' </summary>
    Public Sub RegisterUnRegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ProcedureName As String)
        Dim LibraryHandle As Integer
        Dim ProcAddress As Integer
        Dim ThreadHandle As Integer
        Dim ThreadID As Integer
        Dim Registered As Boolean
        Dim WaitReturn As Integer
        Dim unicowsLibraryHandle As Integer

        LibraryHandle = 0

        Dim LastDllError As Integer
        '
        ' Check if the dll to load is zHexGrid.  Due to bug in VB Loadlibrary not working
        ' Microsoft says to change zHexGrid to use the unicows.dll.  LoadLibrary("unicows.dll"),
        ' will at least get a nonzero value, allowing zHexGrid.ocx to get loaded OK.
        '
        If System.IO.Path.GetFileName(ActiveXFileName).Trim.IndexOf("zHexUniControls42.ocx") > -1 Then
            ' This loads from the control's own folder, before the control itself. If the file is
            ' missing, the handle stays 0 and is never freed.
            unicowsLibraryHandle = LoadLibrary(System.IO.Path.GetDirectoryName(ActiveXFileName) & "\unicows.dll")
        End If
        '
        ' Load the desired .ocx
        '
        LibraryHandle = LoadLibrary(ActiveXFileName)
        If LibraryHandle = Nothing Then
            LastDllError = System.Runtime.InteropServices.Marshal.GetLastWin32Error
            If Not unicowsLibraryHandle = Nothing Then
                ' Free
                FreeLibrary(unicowsLibraryHandle)
            End If
            Throw New System.ComponentModel.Win32Exception(LastDllError, ActiveXFileName & If(ProcedureName = PROC_REG, " non registrato.", " non deregistrato."))
        Else

            ' Get the address of the DllmainEntrypoint
            ProcAddress = GetProcAddress(LibraryHandle, ProcedureName)
            ' An address of 1 is treated like a missing export: nothing runs, and both libraries
            ' are freed.
            If ProcAddress = Nothing Or ProcAddress = 1 Then
                ' invalid proc address or proc address = 1 (the latter, we don't care about processing
                ' does not require registering/unregistering)
                FreeLibrary(LibraryHandle)
                If Not unicowsLibraryHandle = Nothing Then
                    ' Free
                    FreeLibrary(unicowsLibraryHandle)
                End If
            Else
                ' Execute dllmain entry point in a thread
                ThreadHandle = CreateThread(0, 0, ProcAddress, 0, 0, ThreadID)
                If ThreadHandle = Nothing Then
                    ' unable to create thread, free library and exit sub
                    FreeLibrary(LibraryHandle)
                    If Not unicowsLibraryHandle = Nothing Then
                        ' Free
                        FreeLibrary(unicowsLibraryHandle)
                    End If
                Else
                    ' Allow thread to process, waiting up to 20 seconds at a time
                    Registered = False
                    ' Every branch either sets Registered or throws, so this loop body runs once.
                    ' A time-out after 20 seconds ends up in Case Else.
                    Do While Not Registered
                        WaitReturn = WaitForSingleObject(ThreadHandle, 20000)
                        Select Case WaitReturn
                            ' 0 is WAIT_OBJECT_0, meaning the thread has finished. Its handle and
                            ' both libraries are released.
                            Case 0
                                CloseHandle(ThreadHandle)
                                FreeLibrary(LibraryHandle)
                                If Not unicowsLibraryHandle = Nothing Then
                                    ' Free
                                    FreeLibrary(unicowsLibraryHandle)
                                End If
                                Registered = True
                            Case WAIT_FAILED
                                LastDllError = System.Runtime.InteropServices.Marshal.GetLastWin32Error
                                If ProcedureName = PROC_REG Then
                                    ' LastDllError is read straight after the failed wait, so the
                                    ' exception carries the error from the wait.
                                    Throw New System.ComponentModel.Win32Exception(LastDllError, ActiveXFileName & " non registrato.")
                                Else
                                    Throw New System.ComponentModel.Win32Exception(LastDllError, ActiveXFileName & " non deregistrato.")
                                End If
                            Case Else ' scenario is that thread got this far ok
                                WaitReturn = GetExitCodeThread(ThreadHandle, WaitReturn)
                                TerminateThread(ThreadHandle, WaitReturn)
                                WaitForSingleObject(ThreadHandle, INFINITE)
                                CloseHandle(ThreadHandle)
                                FreeLibrary(LibraryHandle)
                                If Not unicowsLibraryHandle = Nothing Then
                                    ' Free
                                    FreeLibrary(unicowsLibraryHandle)
                                End If
                                Registered = True
                        End Select
                    Loop
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks until the command exits and shows a message when it cannot start or the exit code is not zero. The
    ''' child process inherits handles and uses the current directory.
    ''' </summary>
    Public Sub ExecCmd(ByVal CommandLineToExecute As String)
        Dim proc As PROCESS_INFORMATION
        Dim ret As Integer
        Dim StartInfo As STARTUPINFO

        ' Initialize the STARTUPINFO structure:
        StartInfo.cb = Len(StartInfo)

        ' Start the shelled application:
        ret = CreateProcess(Nothing, CommandLineToExecute,
            0, 0, 1, NORMAL_PRIORITY_CLASS, 0,
            vbNullString, StartInfo, proc)
        If ret = 0 Then
            MsgBox("Unable to start " & CommandLineToExecute & " : " & System.Runtime.InteropServices.Marshal.GetLastWin32Error(),
                    MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If

        ' Wait for the shelled application to finish:
        ret = WaitForSingleObject(proc.hProcess, INFINITE)
        ' ret is reused here and now holds the process exit code.
        Call GetExitCodeProcess(proc.hProcess, ret)
        Call CloseHandle(proc.hThread)
        Call CloseHandle(proc.hProcess)
        If ret <> 0 Then
            MsgBox("Exit code from " & CommandLineToExecute & " : " & ret,
                    MsgBoxStyle.Exclamation, Nothing)
        End If
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposedValue As Boolean = False

    ' Releases the loaded library.
    Protected Overridable Sub Dispose(disposing As Boolean)

        ' The flag ensures hLib is freed at most once, even if Dispose is called repeatedly.
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Free the library.
            If (IntPtr.Zero <> hLib) Then
                FreeLibrary(hLib)
                hLib = IntPtr.Zero
            End If
        End If

        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
