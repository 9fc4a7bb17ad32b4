' Base for the framework's dialogs: ShowDialog resets the status and shows either the local
' Windows Forms dialog that a subclass supplies through ShowLocalDialog or, in web mode, a remote
' one through ShowRemoteDialog. The remote path sends the command a subclass has put in commandSD
' and reads the chosen path from the JSON reply. Both paths leave the user's choice in Action and
' the path in ReturnedValue, which subclasses then turn into objects through SetFile or SetFolder.
' Failures become an error status and are rethrown only when RaiseException is set.
Option Explicit On

Imports System.Runtime.InteropServices

<ComVisible(False)>
Public MustInherit Class CLSFW_DIALOGBASE
    Inherits CLSFW_BASE
    Public Sub New()
    End Sub

    Private pDialogType As CLSFW_PUBLICENUM.EnumDialogType
    Overridable Property DialogType() As CLSFW_PUBLICENUM.EnumDialogType
        Get
            Return pDialogType
        End Get
        Set(ByVal value As CLSFW_PUBLICENUM.EnumDialogType)
            pDialogType = value
        End Set
    End Property

    Private pTitle As String = ""
    Overridable Property Title() As String
        Get
            Return pTitle
        End Get
        Set(ByVal value As String)
            pTitle = value
        End Set
    End Property

    Private pDirectoryDefault As String = ""
    Overridable Property DirectoryDefault() As String
        Get
            Return pDirectoryDefault
        End Get
        Set(ByVal value As String)
            ' On a Unix client assignments are ignored and the value keeps its last setting, empty
            ' by default; otherwise NUL characters are stripped and the text trimmed, so "
            ' C:\dati" & Chr(0) becomes "C:\dati".
            If Not IsUnixClient Then
                pDirectoryDefault = value.Replace(Convert.ToChar(0), "").Trim
            End If
        End Set
    End Property
    ''' <summary>
    ''' Path chosen by the user, written by ShowLocalDialog or ShowRemoteDialog and read by SetFile
    ''' and SetFolder; it keeps its old value when the dialog is cancelled.
    ''' </summary>
    Protected ReturnedValue As String

    Friend WebSGDResponse As CLSFW_JSONPARSER.WebSGDResponseDialog
    Friend SGDResponse As String
    Friend commandSD As CLSFW_JSONPARSER.CMD_WebSGDShowDialog

    ''' <summary>
    ''' User choice set by either dialog path; ShowDialog returns this field, not the return value
    ''' of ShowRemoteDialog.
    ''' </summary>
    Protected Action As CLSFW_PUBLICENUM.EnumUserAction
    Protected MustOverride Sub ShowLocalDialog()

    Function ShowDialog() As CLSFW_PUBLICENUM.EnumUserAction
        Try
            ResetStatus()
            If WebMode Then
                ShowRemoteDialog()
            Else
                ShowLocalDialog()
            End If
        Catch ex As Exception
            ' Any exception becomes CANCEL with an unknown-error status naming this class and
            ' method; it propagates only when RaiseException is True.
            Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then
                Throw ex
            End If
        End Try
        Return Action
    End Function

    Protected Overridable Function ShowRemoteDialog() As CLSFW_PUBLICENUM.EnumUserAction

        ' Starting value only: every path below, the catch included, replaces it with OK or
        ' CANCEL.
        Action = CLSFW_PUBLICENUM.EnumUserAction.ABORT
        Try
            ConnectWebMode()
            ' Timeout is widened to 600000 only around the send that waits for the dialog's
            ' answer, and set back to 60000 afterwards and in the catch, so later commands keep
            ' the shorter limit.
            Timeout = 600000
            SGDResponse = SendWebSGDCommand(commandSD.GetSerializedObject(), False)
            Timeout = 60000

            WebSGDResponse = CLSFW_JSONPARSER.DeserializeResponseDialog(SGDResponse)
            ' A ret of "-1" means the user cancelled; any other ret is taken as the chosen path.
            If WebSGDResponse.ret.ToString = "-1" Then
                Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
            Else
                ReturnedValue = WebSGDResponse.ret
                Action = CLSFW_PUBLICENUM.EnumUserAction.OK
            End If

            ' The connection and the command are released on success and on failure alike, so a
            ' subclass must build a fresh commandSD before each call.
            DisconnectWebMode()
            WebSGDResponse = Nothing
            commandSD = Nothing
            Return Action

        Catch ex As Exception

            DisconnectWebMode()
            WebSGDResponse = Nothing
            commandSD = Nothing
            Timeout = 60000
            Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Nessuna risposta dal client - " & ex.Message)

            MOD_LOG.LogDebug("CLSFW_DIALOGBASE.ShowRemoteDialog", ex.Message)
        End Try
    End Function

    Protected Function SetFile(ByVal FileType As FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumFileType) As CLSFW_FILE

        Dim tmpfile As New CLSFW_FILE()
        ' TEXT and ZIP get their own file classes; any other type gets a plain CLSFW_FILE.
        Select Case FileType
            Case FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumFileType.TEXT
                tmpfile = New CLSFW_TEXTFILE()
            Case FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumFileType.ZIP
                tmpfile = New CLSFW_ZIPFILE()
            Case Else
                tmpfile = New CLSFW_FILE()
        End Select

        Try
            ' The file is marked as a client resource in web mode, where the path came from the
            ' remote dialog, and as a server resource otherwise.
            If WebMode Then
                tmpfile.Position = FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
            Else
                tmpfile.Position = FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumResourcePosition.SERVER
            End If

            ReturnedValue = tmpfile.NormalizePath(ReturnedValue, False)
            ' The normalized path, already stored back in ReturnedValue, is split into folder and
            ' name for initialisation in READ mode; the returned object is then switched to WRITE
            ' mode.
            tmpfile.InitializeFromPath(tmpfile.GetPath(ReturnedValue, False), tmpfile.GetFileName(ReturnedValue), "", FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumOpenFileMode.READ)
            tmpfile.OpenFileMode = FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumOpenFileMode.WRITE
            Return tmpfile
        Catch ex As Exception

            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try
    End Function

    Protected Function SetFolder() As CLSFW_FOLDER

        Dim tmpfolder As New CLSFW_FOLDER()

        Try

            tmpfolder.InitializeFromPath(ReturnedValue, "")
            Return tmpfolder

        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try

    End Function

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
End Class
