' COM-visible folder picker. Its ShowDialog runs the base dialog flow, which either opens a local
' FolderBrowserDialog or sends the web client a show-dialog command with type, title and default
' folder. On OK it wraps the chosen path in a CLSFW_FOLDER exposed by Folder; any other outcome or
' a failure leaves Folder as Nothing. Dispose releases the folder object and the local dialog
' before handing over to the base class.
Option Explicit On

Imports System.Runtime.InteropServices

<ComClass(CLSFW_DIALOGFOLDER.ClassId, CLSFW_DIALOGFOLDER.InterfaceId, CLSFW_DIALOGFOLDER.EventsId)> _
Partial Public Class CLSFW_DIALOGFOLDER
    Inherits CLSFW_DIALOGBASE
    Private dlg As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' Fixed identifiers under which COM registers this class, its interface and its events;
    ''' changing them breaks existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "faddb9b6-46d7-45d5-a208-9ee0c4cc1db2"
    Public Const InterfaceId As String = "d05413b8-7dcf-43cd-9f36-60cf85c11b8e"
    Public Const EventsId As String = "d5a17128-636f-4d2e-85e7-d4854836d7c8"

    ' __________________________________________________________________________________________
    ' Private Declarations
    ' ******************************************************************************************

    Overrides Property Title() As String
        Get
            Return MyBase.Title
        End Get
        Set(ByVal value As String)
            MyBase.Title = value
        End Set
    End Property

    Overrides Property DirectoryDefault() As String
        Get
            Return MyBase.DirectoryDefault
        End Get
        Set(ByVal value As String)
            MyBase.DirectoryDefault = value
        End Set
    End Property

    Private pFolder As CLSFW_FOLDER
    ReadOnly Property Folder() As CLSFW_FOLDER
        Get
            Return pFolder
        End Get
    End Property

    Public Sub New()
        ' OPENFOLDER is sent as parameters.type in the remote command, and the title below is the
        ' default unless the caller sets Title.
        MyBase.DialogType = CLSFW_PUBLICENUM.EnumDialogType.OPENFOLDER
        MyBase.Title = "Selezionare la cartella"
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        ' Runs the public constructor first, so the type and title defaults still apply, then sets
        ' whether failures are rethrown.
        Me.New()
        RaiseException = pRaiseException
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)
        ' The folder and the dialog are released only on an explicit dispose of an object not yet
        ' disposed; the base Dispose is called in every case.
        If Not disposed Then
            'LIBERARE RISORSE SE ( disp = true )
            If disp Then

                If Not pFolder Is Nothing Then
                    pFolder.Dispose()
                End If

                If Not dlg Is Nothing Then
                    dlg.Dispose()
                End If

                pFolder = Nothing
                dlg = Nothing

            End If

        End If

        MyBase.Dispose(disp)

    End Sub

    Public Overloads Sub Dispose()

        Me.Dispose(disp:=True)

        ' Finalization is suppressed because the cleanup has already run.
        GC.SuppressFinalize(Me)
    End Sub


    ' ******************************************************************************************
    ' End Private Declarations
    ' __________________________________________________________________________________________
    ' Public Functions
    ' ******************************************************************************************

    Shadows Function ShowDialog() As CLSFW_PUBLICENUM.EnumUserAction

        Dim act As CLSFW_PUBLICENUM.EnumUserAction
        Try
            ResetStatus()
            ' The base call resets the status, picks the local or remote dialog and returns
            ' Action; only OK leads to a folder object.
            act = MyBase.ShowDialog()

            If act = CLSFW_PUBLICENUM.EnumUserAction.OK Then
                pFolder = SetFolder()
            Else
                pFolder = Nothing

            End If

        Catch ex As Exception
            ' A failure here, including one rethrown by SetFolder, gives CANCEL, no folder and an
            ' unknown-error status; it propagates only when RaiseException is True.
            pFolder = Nothing
            act = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then
                Throw ex
            End If
        End Try
        Return act

    End Function

    ' ******************************************************************************************
    ' End Public Functions
    ' __________________________________________________________________________________________
    ' Private Functions
    ' ******************************************************************************************

    Protected Overrides Function ShowRemoteDialog() As CLSFW_PUBLICENUM.EnumUserAction

        ' The command must be built before the base ShowRemoteDialog runs, because that method
        ' serializes commandSD, sends it and sets it to Nothing afterwards.
        commandSD = New CLSFW_JSONPARSER.CMD_WebSGDShowDialog(Me.Handle, GetNewReqID())
        commandSD.parameters.type = MyBase.DialogType
        commandSD.parameters.title = MyBase.Title
        ' A Unix client gets an empty default folder, matching the base setter, which ignores
        ' assignments for such clients.
        Me.commandSD.parameters.defDir = If(Me.IsUnixClient, "", MyBase.DirectoryDefault)

        Return MyBase.ShowRemoteDialog()

    End Function

    ''' <summary>The folder dialog of this machine; the chosen folder goes to ReturnedValue.</summary>
    Protected Overrides Sub ShowLocalDialog()
        dlg = New System.Windows.Forms.FolderBrowserDialog()
        dlg.Description = MyBase.Title
        dlg.SelectedPath = MyBase.DirectoryDefault
        ' On cancel ReturnedValue keeps its previous content; ShowDialog reads it only after OK.
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ReturnedValue = dlg.SelectedPath
            Action = CLSFW_PUBLICENUM.EnumUserAction.OK
        Else
            Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
        End If
    End Sub

    ' ******************************************************************************************
    ' End Private Functions
    ' __________________________________________________________________________________________

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return pStatus.code
        End Get

    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

    Overrides Function IsClientResourceUsable() As Boolean
        Return MyBase.IsClientResourceUsable()
    End Function


End Class
