' Serves as the base for applications that a derived class locates on the machine. The derived
' class decides whether the application is installed and where it lives, and this class turns that
' path into the root and name of the inherited application. It also copies the installed flag
' between instances and opens the application's own file through the base Open methods. On
' disposal it releases the Registry object.
Option Explicit On
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM
Imports System.Runtime.InteropServices

<ComVisible(False)> _
Public MustInherit Class CLSFW_MANAGEDAPPLICATION
Inherits CLSFW_APPLICATION

'***************************************************************************************************************************************************************
'************************************************************************ CLASS MEMBERS ************************************************************************
'***************************************************************************************************************************************************************
#Region "Properties"
'Proprietà
Protected pIsInstalled As Boolean = False

''' <summary>
''' Disposed and cleared by Dispose; nothing in this class assigns it.
''' </summary>
Protected Registry As CLSFW_REGISTRY
'***************************************************************************************************************************************************************
'************************************************************************ METODI ASTRATTI **********************************************************************
'***************************************************************************************************************************************************************
'Metodi che devono essere implementati dalle classi derivate
Protected MustOverride Function CheckApplicationPath() As String

''' <summary>
''' Only forwards to the base, so derived classes see the inherited value.
''' </summary>
Public Overrides ReadOnly Property WebMode() As Boolean
    Get
        Return MyBase.WebMode
    End Get
End Property

''' <summary>
''' Returns the flag set by the derived CheckApplicationPath during construction, or the value
''' copied by SetPropertyFromResource.
''' </summary>
Public Overridable ReadOnly Property IsInstalled() As Boolean
    Get
        Return pIsInstalled
    End Get
End Property

#End Region

'***************************************************************************************************************************************************************
'################################################################ CONSTRUCTORS AND DISCONTRUCTORS #########################################################
'***************************************************************************************************************************************************************
#Region "Constructor And Discontructor"
Public Sub New()
    MyBase.New()

    'Effettuo il check della presenza dell'applicazione guestita dalla classe
    Dim AppPath As String
    AppPath = Me.CheckApplicationPath
    ' When pIsInstalled stays False the returned path is ignored, and the root and ApplicationName
    ' keep whatever the base constructor left.
    If Me.pIsInstalled Then

        'Inizializzo le classi pubbliche
        Call Me.SetApplicationName(AppPath)
    End If
End Sub

''' <summary>
''' Splits AppPath into a root, via GetPath with False as its second argument, and a file name via
''' GetFileName; it is Protected so derived classes can call it again with another path.
''' </summary>
Protected Sub SetApplicationName(ByVal AppPath As String)
    'Setto le informazioni sulla path e sul paths dell' applicazione
    Me.SetRoot(Me.GetPath(AppPath, False))
    Me.ApplicationName = Me.GetFileName(AppPath)

    'Resetto l'errore
    Me.SetComplete()
End Sub

'Gestione esplicita della chiusura dell'oggetto
Protected Overrides Overloads Sub Dispose(ByVal disp As Boolean)
    ' Registry is disposed only on the explicit path but cleared on both paths, and the base
    ' Dispose always runs last.
    If Not Me.disposed Then
        If disp Then
            If Registry IsNot Nothing Then
                Registry.Dispose()
            End If
        End If

        Registry = Nothing
    End If

    ' Call base class
    MyBase.Dispose(disp)
End Sub


#End Region


'**************************************************************************************************************************************************************
'############################################################### GESTIONE PROPRIETA' E STATO ##################################################################
'**************************************************************************************************************************************************************
#Region "Gestione Status"
'Operazioni private, pubbliche e protette di Set
'Sono tutti metodi chiamati internamente alla classe o dalle classi figlie
Protected Sub SetPropertyFromResource(ByRef Resource As CLSFW_MANAGEDAPPLICATION)
    ' The base overload copies the inherited properties first; only the installed flag is added
    ' here.
    MyBase.SetPropertyFromResource(CType(Resource, CLSFW_APPLICATION))
    pIsInstalled = Resource.IsInstalled
End Sub
#End Region

'*************************************************************************************************************************************************************
'############################################################### METODI PUBBLCI ##################################################################
'*************************************************************************************************************************************************************

#Region "Gestione Apertura/Chiusura"
'Metodi di apertura e chiusura
Public Overridable Overloads Sub Open(<MarshalAs(UnmanagedType.U1)> Optional ByVal Synchronous As Boolean = False)
    ' Opens the application's own file, CompleteFileName; U1 makes COM callers pass the
    ' Synchronous flag as a single byte.
    MyBase.Open(Me.CompleteFileName, Synchronous)
End Sub
''' <summary>
''' Works like Open but also hands FileToOpen to the base, after the application's file as the first
''' argument.
''' </summary>
Public Overridable Overloads Sub OpenWithFile(ByVal FileToOpen As CLSFW_FILE, <MarshalAs(UnmanagedType.U1)> Optional ByVal Synchronous As Boolean = False)
    MyBase.OpenWithFile(Me.CompleteFileName, FileToOpen, Synchronous)
End Sub
#End Region
#Region "Gestione Status"
'Stato 
Public Overrides ReadOnly Property Status() As EnumStatusType
    Get
        Return pStatus.code
    End Get
End Property
Public Overrides ReadOnly Property StatusDescription() As String
    Get
        Return pStatus.description
    End Get
End Property
''' <summary>
''' Only forwards to the base, so derived classes see the inherited value.
''' </summary>
Public Overrides ReadOnly Property CloudMode() As Boolean
    Get
        Return MyBase.CloudMode
    End Get
End Property
#End Region

End Class
