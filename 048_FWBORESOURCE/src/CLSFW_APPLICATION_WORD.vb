' Wraps Word as a managed application resource exposed to COM. Most properties simply forward to
' the CLSFW_MANAGEDAPPLICATION base. The constructor fixes the application type, and
' CheckApplicationPath probes the registry for the executable and records whether it is installed.
' Open and OpenWithFile clear the status and hand CompleteFileName to the base launch routine; on
' failure they record IMPOSSIBILE_AVVIARE_WORD and throw only when RaiseException is set. Status
' and StatusDescription read the shared pStatus that ResetStatus and SetStatus maintain.
Imports System.Runtime.InteropServices
<ComClass(CLSFW_APPLICATION_WORD.ClassId, CLSFW_APPLICATION_WORD.InterfaceId, CLSFW_APPLICATION_WORD.EventsId)> _
Public Class CLSFW_APPLICATION_WORD
    Inherits CLSFW_MANAGEDAPPLICATION
#Region "COM GUIDs"
    ''' <summary>
    ''' COM registration identifiers passed to the ComClass attribute; changing them breaks COM
    ''' clients already bound to this class.
    ''' </summary>
    Public Const ClassId As String = "7bf5d4fe-16f3-437b-840e-ac929cdbcb21"
    Public Const InterfaceId As String = "ed7ad4c4-1924-48d9-ab18-0134fe8f8e89"
    Public Const EventsId As String = "5c880690-c1ba-4aca-b08a-46e1944ad483"
#End Region


    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property
    Public Overrides Property FileToOpen() As CLSFW_FILE
        Get
            Return MyBase.FileToOpen
        End Get
        Set(ByVal value As CLSFW_FILE)
            MyBase.FileToOpen = value
        End Set
    End Property
    Public Overrides ReadOnly Property ApplicationType As CLSFW_PUBLICENUM.EnumApplication
        Get
            Return MyBase.ApplicationType
        End Get
    End Property
    Public Overrides ReadOnly Property IsInstalled As Boolean
        Get
            Return MyBase.IsInstalled
        End Get
    End Property

    ''' <summary>
    ''' Turns on debug and tags the instance as MSWORD; an exception here is recorded in the status
    ''' instead of being thrown.
    ''' </summary>
    Public Sub New()
        Try
            Me.EnableDebug = True

            Me.pApplicationType = CLSFW_PUBLICENUM.EnumApplication.MSWORD

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod.Name & " : " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Runs the public constructor first, so RaiseException is set after the type and debug flag;
    ''' being Friend, this overload is not reachable from COM or other assemblies.
    ''' </summary>
    Friend Sub New(ByVal pRaiseException As Boolean)
        MyClass.New()

        Me.RaiseException = pRaiseException
    End Sub


    Protected Overrides Function CheckApplicationPath() As String
        Try
            ' On Unix clients the registry is not read, and the application is reported as
            ' installed with an empty path.
            If Not Me.IsUnixClient Then
                Dim winwordpath As String
                Me.Registry = New CLSFW_REGISTRY
                ' Lookup order is the App Paths key first, then InstallRoot under Office 14.0,
                ' 12.0, 11.0, 10.0 and 9.0; each later read runs only while the path is still
                ' empty, so the first non-empty value wins.
                winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\winword.exe", "Path")
                If winwordpath = "" Then
                    winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\14.0\Word\InstallRoot", "Path")
                End If
                If winwordpath = "" Then
                    winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\12.0\Word\InstallRoot", "Path")
                End If
                If winwordpath = "" Then
                    winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\11.0\Word\InstallRoot", "Path")
                End If
                If winwordpath = "" Then
                    winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\10.0\Word\InstallRoot", "Path")
                End If
                If winwordpath = "" Then
                    winwordpath = Me.Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\9.0\Word\InstallRoot", "Path")
                End If
                If winwordpath <> "" Then
                    Me.pIsInstalled = True
                    ' The Path value is appended to directly, so it must already end with a
                    ' backslash; a folder value ending in "\" yields that folder plus WINWORD.EXE.
                    winwordpath &= "WINWORD.EXE"
                    Return winwordpath
                Else
                    Me.pIsInstalled = False
                    Return ""
                End If
            Else
                Me.pIsInstalled = True
                Return ""
            End If

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod.Name & " : " & ex.Message)
            ' Rethrows after recording the status, so the caller gets both the exception and the
            ' status text.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the disposing path and then suppresses finalization, since cleanup has already
    ''' happened.
    ''' </summary>
    Public Overloads Sub Dispose()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Overloads Overrides Sub Open(<MarshalAs(UnmanagedType.U1)> Optional ByVal Synchronous As Boolean = False)
        Try
            Me.ResetStatus()

            ' ResetStatus comes first so an error from an earlier call does not linger; the
            ' executable passed is always CompleteFileName, not a caller-supplied path.
            MyBase.Open(Me.CompleteFileName, Synchronous)

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_AVVIARE_WORD, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod.Name & " : Impossibile avviare word - " & ex.Message)
            ' Without RaiseException the failure is visible only through Status and
            ' StatusDescription.
            If Me.RaiseException Then
                Throw New Exception("CLSFW_APPLICATION_WORD: Impossibile avviare Word, verificarne l' installazione")
            End If

        End Try
    End Sub

    Public Overloads Overrides Sub OpenWithFile(ByVal FileToOpen As CLSFW_FILE, <MarshalAs(UnmanagedType.U1)> Optional ByVal Synchronous As Boolean = False)
        Try
            Me.ResetStatus()

            ' Same pattern as Open, with the document to open passed along to the base.
            MyBase.OpenWithFile(Me.CompleteFileName, FileToOpen, Synchronous)

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_AVVIARE_WORD, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod.Name & " :  Impossibile avviare word - " & ex.Message)
            If Me.RaiseException Then
                Throw New Exception("CLSFW_APPLICATION_WORD: Impossibile avviare Word, verificarne l' installazione")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh instance through the public constructor and then copies this resource's
    ''' properties into it; ResetStatus clears this instance's status, not the copy's.
    ''' </summary>
    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        Dim mycopy As New CLSFW_APPLICATION_WORD
        Me.ResetStatus()

        mycopy.SetPropertyFromResource(Me)

        Return mycopy
    End Function


    Public Overrides Property AdditionalParameters As String
        Get
            Return MyBase.AdditionalParameters
        End Get
        Set(value As String)
            MyBase.AdditionalParameters = value
        End Set
    End Property

    Public Overrides Property SyncExecute As Boolean
        Get
            Return MyBase.SyncExecute
        End Get
        Set(value As Boolean)
            MyBase.SyncExecute = value
        End Set
    End Property

    Protected Overloads Overrides Sub Dispose(ByVal disp As Boolean)
        MyBase.Dispose(disp)
    End Sub

    Public Overrides ReadOnly Property Status As CLSFW_PUBLICENUM.EnumStatusType
        Get
            ' Reads pStatus directly, so it reflects the latest ResetStatus or SetStatus on this
            ' instance.
            Return Me.pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription As String
        Get
            Return Me.pStatus.description
        End Get
    End Property


    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property

End Class
