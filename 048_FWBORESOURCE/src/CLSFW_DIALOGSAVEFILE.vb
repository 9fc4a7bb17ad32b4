' Wraps a save-file dialog behind a COM-visible class that can show either the local Windows Forms
' SaveFileDialog or a show-dialog command sent to a remote client. Both paths read the same
' settings: title, default directory, extension, filters, default file name and overwrite prompt,
' most of which are stored in the base class. ShowDialog(FileType) resets the status and runs the
' dialog. On OK it turns the result into a CLSFW_FILE, which is then readable through File. Any
' exception makes the call return ABORT with an unknown-error status, and it is rethrown only when
' RaiseException is set.
Imports System.Windows.Forms

<Microsoft.VisualBasic.ComClass(CLSFW_DIALOGSAVEFILE.ClassId, CLSFW_DIALOGSAVEFILE.InterfaceId, CLSFW_DIALOGSAVEFILE.EventsId)>
Public Class CLSFW_DIALOGSAVEFILE
    Inherits CLSFW_DIALOGFILEBASE

    ' These GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "59d21fa6-0dc2-479c-b2f8-81205ae8a751"
    Public Const InterfaceId As String = "797e1f58-783e-4fe9-8a31-373968e03c2d"
    Public Const EventsId As String = "a8e06832-d4ae-4041-9e37-88924d60a20f"

    
    ''' <summary>
    ''' Created anew on each local show and released in Dispose.
    ''' </summary>
    Protected Friend dlg As SaveFileDialog
    ''' <summary>
    ''' Backing value for OverwritePrompt, read by both the local and the remote dialog.
    ''' </summary>
    Protected pOverwritePrompt As Boolean = True
    ''' <summary>
    ''' Result of the last ShowDialog(FileType): the file built on OK, Nothing on any other answer.
    ''' </summary>
    Private pFile As CLSFW_FILE

    ''' <summary>
    ''' These Shadows declarations forward to the base storage, so the base class and this class
    ''' always see the same value.
    ''' </summary>
    Public Shadows Property Title As String
        Get
            Return MyBase.Title
        End Get
        Set(value As String)
            MyBase.Title = value
        End Set
    End Property

    Public Shadows Property ExtensionDefault As String
        Get
            Return MyBase.ExtensionDefault
        End Get
        Set(value As String)
            MyBase.ExtensionDefault = value
        End Set
    End Property

    Protected Shadows ReadOnly Property Filter As List(Of String)
        Get
            Return MyBase.Filter
        End Get
    End Property

    Public Shadows Property FilterDefault As Integer
        Get
            Return MyBase.FilterDefault
        End Get
        Set(value As Integer)
            MyBase.FilterDefault = value
        End Set
    End Property

    Public Overrides Property DirectoryDefault As String
        Get
            Return MyBase.DirectoryDefault
        End Get
        Set(value As String)
            MyBase.DirectoryDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only here; the show methods read the value back through MyBase.DefaultFileName.
    ''' </summary>
    Public Shadows WriteOnly Property DefaultFileName As String
        Set(value As String)
            MyBase.DefaultFileName = value
        End Set
    End Property

    Public ReadOnly Property File As CLSFW_FILE
        Get
            Return pFile
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' The remote command sends this value as its dialog type.
        DialogType = CLSFW_PUBLICENUM.EnumDialogType.SAVEFILE
        Title = "Selezionare il file da salvare"
        pOverwritePrompt = True


    End Sub
    Friend Sub New(pRaiseException As Boolean)
        ' MyClass.New runs this class's own parameterless constructor, so the save defaults are
        ' set before RaiseException.
        MyClass.New()
        RaiseException = pRaiseException
    End Sub


    ''' <summary>
    ''' Releases the local dialog and drops the file result, then hands over to the base Dispose
    ''' whether or not this level was already disposed.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)
        If Not disposed Then
            If disp Then
                If Not dlg Is Nothing Then dlg.Dispose()
                pFile = Nothing
                dlg = Nothing
            End If
        End If
        MyBase.Dispose(disp)
    End Sub
    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Shadows Sub AddFilter(type As String, exttype As String)
        MyBase.AddFilter(type, exttype)
    End Sub
    Public Overloads Function ShowDialog(FileType As CLSFW_PUBLICENUM.EnumFileType) As CLSFW_PUBLICENUM.EnumUserAction
        Try
            ' Clears any status left by an earlier call, so Status reflects only this dialog.
            ResetStatus()
            ShowDialog = ShowDialog()
            If ShowDialog = CLSFW_PUBLICENUM.EnumUserAction.OK Then
                ' Only an OK answer produces a file, built from the returned value and interpreted
                ' as FileType.
                pFile = SetFile(FileType)
            Else
                pFile = Nothing
            End If
        Catch ex As Exception
            ' For example, a failure gives the description "CLSFW_DIALOGSAVEFILE : ShowDialog : "
            ' followed by the exception message.
            ShowDialog = CLSFW_PUBLICENUM.EnumUserAction.ABORT
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " : " & ex.Message)
            If RaiseException Then Throw ex
        End Try

    End Function

    Protected Overrides Function ShowRemoteDialog() As CLSFW_PUBLICENUM.EnumUserAction


        ' Each remote show gets a fresh command with the window handle and a new request id, and
        ' the base ShowRemoteDialog then sends it.
        commandSD = New CLSFW_JSONPARSER.CMD_WebSGDShowDialog(Handle, GetNewReqID)
        commandSD.parameters.type = DialogType
        commandSD.parameters.title = Title.ToString
        commandSD.parameters.defDir = MyBase.DirectoryDefault.ToString
        commandSD.parameters.defExt = ExtensionDefault.ToString

        ' The flag value 2 is set only when OverwritePrompt is true; otherwise the command's flags
        ' are left as created.
        If OverwritePrompt Then commandSD.parameters.flags = 2

        ' Filters are sent in list order, and defFilter is an index into that same order.
        For Each f As String In Filter
            commandSD.AddFilter(f)
        Next
        commandSD.parameters.defFilter = FilterDefault
        ' A file name is sent only when a default name has been given.
        If Not MyBase.DefaultFileName Is Nothing Then
            commandSD.parameters.fileName = MyBase.DefaultFileName
        End If

        Return MyBase.ShowRemoteDialog


    End Function

    ''' <summary>The save-file dialog of this machine; the chosen file goes to ReturnedValue.</summary>
    Protected Overrides Sub ShowLocalDialog()
        dlg = New SaveFileDialog()
        dlg.Title = Title
        dlg.InitialDirectory = MyBase.DirectoryDefault
        dlg.DefaultExt = ExtensionDefault
        dlg.Filter = GetFilterString()
        ' SaveFileDialog counts FilterIndex from 1, and FilterDefault is passed through unchanged.
        dlg.FilterIndex = FilterDefault
        dlg.FileName = MyBase.DefaultFileName
        dlg.OverwritePrompt = OverwritePrompt
        ' Any result other than OK, including closing the window, is reported as CANCEL.
        If dlg.ShowDialog() = DialogResult.OK Then
            ReturnedValue = dlg.FileName
            Action = CLSFW_PUBLICENUM.EnumUserAction.OK
        Else
            Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
        End If
    End Sub
    Public Property OverwritePrompt As Boolean
        Get
            Return pOverwritePrompt
        End Get
        Set(value As Boolean)
            pOverwritePrompt = value
        End Set
    End Property
    Public Overrides Sub SetFiltersByString(filters As String)
        MyBase.SetFiltersByString(filters)
    End Sub

    ''' <summary>
    ''' Reads the status code written by ResetStatus and SetStatus during ShowDialog.
    ''' </summary>
    Public Overrides ReadOnly Property Status As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription As String
        Get
            Return pStatus.description
        End Get
    End Property

    Public Overrides Function IsClientResourceUsable() As Boolean
        Return MyBase.IsClientResourceUsable
    End Function
End Class
