' COM-visible open-file picker. ShowDialog(FileType) runs the base dialog flow, which either opens
' a local OpenFileDialog or sends the web client a show-dialog command carrying title, default
' folder, default extension, filters, default filter and file name. On OK the chosen path becomes
' a file object of the requested kind, read through File; cancel or failure leaves File as
' Nothing. Most properties here only forward to the base classes.
Option Explicit On

Imports System.Runtime.InteropServices

<ComClass(CLSFW_DIALOGOPENFILE.ClassId, CLSFW_DIALOGOPENFILE.InterfaceId, CLSFW_DIALOGOPENFILE.EventsId)> _
Partial Public Class CLSFW_DIALOGOPENFILE
    Inherits CLSFW_DIALOGFILEBASE

    Private dlg As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Fixed identifiers under which COM registers this class, its interface and its events;
    ''' changing them breaks existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "c825d0d8-3a63-4c12-8b44-51ec2daaac54"
    Public Const InterfaceId As String = "aed0aa42-2e8f-4901-9f37-74e0cc1a80a4"
    Public Const EventsId As String = "0ba879c4-f2d1-467e-8b8f-fa22be328730"

    ' __________________________________________________________________________________________
    ' Declarations
    ' ******************************************************************************************

    Shadows Property Title() As String
        Get
            Return MyBase.Title
        End Get
        Set(ByVal value As String)
            MyBase.Title = value
        End Set
    End Property

    Shadows Property ExtensionDefault() As String
        Get
            Return MyBase.ExtensionDefault
        End Get
        Set(ByVal value As String)
            MyBase.ExtensionDefault = value
        End Set
    End Property

    Protected Overloads ReadOnly Property Filter() As List(Of String)
        Get
            Return MyBase.Filter
        End Get
    End Property

    Shadows Property FilterDefault() As Integer
        Get
            Return MyBase.FilterDefault
        End Get
        Set(ByVal value As Integer)
            MyBase.FilterDefault = value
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

    ''' <summary>
    ''' Write-only here; the value is read back from the base class when either dialog is built.
    ''' </summary>
    Shadows WriteOnly Property DefaultFileName() As String
        Set(ByVal value As String)
            MyBase.DefaultFileName = value
        End Set
    End Property

    Private pFile As CLSFW_FILE
    ReadOnly Property File() As CLSFW_FILE
        Get
            Return pFile
        End Get
    End Property

    Public Sub New()
        ' OPENFILE is sent as parameters.type in the remote command, and the title below is the
        ' default unless the caller sets Title.
        MyBase.DialogType = CLSFW_PUBLICENUM.EnumDialogType.OPENFILE
        Me.Title = "Selezionare il file da Aprire"
        LogDebug("CLSFW_DIALOGOPENFILE", "New")
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        RaiseException = pRaiseException
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disp As Boolean)
        LogDebug("CLSFW_DIALOGOPENFILE", "Dispose(disp) inizio")
        ' On an explicit first dispose the local dialog is disposed and both references are
        ' cleared; the base Dispose runs in every case.
        If Not disposed Then
            'LIBERARE RISORSE SE ( disp = true )
            If disp Then
                If Not dlg Is Nothing Then
                    dlg.Dispose()
                End If
                pFile = Nothing
                dlg = Nothing

            End If

        End If
        MyBase.Dispose(disp)
        LogDebug("CLSFW_DIALOGOPENFILE", "Dispose(disp) fine")

    End Sub

    Public Overloads Sub Dispose()
        LogDebug("CLSFW_DIALOGOPENFILE", "Dispose() inizio")
        Me.Dispose(disp:=True)

        GC.SuppressFinalize(Me)
        LogDebug("CLSFW_DIALOGOPENFILE", "Dispose() fine")
    End Sub

    ' ******************************************************************************************
    ' End Private Declarations
    ' __________________________________________________________________________________________
    ' Public Functions
    ' ******************************************************************************************

    Public Shadows Sub AddFilter(ByVal type As String, ByVal exttype As String)
        MyBase.AddFilter(type, exttype)
    End Sub

    ''' <summary>
    ''' FileType matters only after OK, when SetFile uses it to choose the file class.
    ''' </summary>
    Overloads Function ShowDialog(ByVal FileType As CLSFW_PUBLICENUM.EnumFileType) As CLSFW_PUBLICENUM.EnumUserAction
        LogDebug("CLSFW_DIALOGOPENFILE", "ShowDialog inizio")
        Dim act As CLSFW_PUBLICENUM.EnumUserAction

        Try
            ResetStatus()
            act = MyBase.ShowDialog()

            If act = CLSFW_PUBLICENUM.EnumUserAction.OK Then
                pFile = SetFile(FileType)
            Else
                pFile = Nothing

            End If
        Catch ex As Exception
            LogDebug("CLSFW_DIALOGOPENFILE", "ShowDialog errore:" & ex.Message)
            ' A failure, including one rethrown by SetFile, gives CANCEL with no file and an
            ' unknown-error status; it propagates only when RaiseException is True.
            pFile = Nothing
            act = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            If RaiseException Then
                Throw ex
            End If
        End Try

        LogDebug("CLSFW_DIALOGOPENFILE", "ShowDialog fine")
        Return act

    End Function
    ' ******************************************************************************************
    ' End Public Functions
    ' __________________________________________________________________________________________
    ' Private Functions
    ' ******************************************************************************************

    Protected Overrides Function ShowRemoteDialog() As CLSFW_PUBLICENUM.EnumUserAction
        commandSD = New CLSFW_JSONPARSER.CMD_WebSGDShowDialog(Me.Handle, GetNewReqID())

        commandSD.parameters.type = MyBase.DialogType
        commandSD.parameters.title = MyBase.Title.ToString()
        ' On a Unix client this stays at its initial empty value, because the base setter ignores
        ' assignments there.
        commandSD.parameters.defDir = MyBase.DirectoryDefault.ToString
        commandSD.parameters.defExt = MyBase.ExtensionDefault.ToString

        ' Filters go one string at a time, so the command gets the flat description/pattern
        ' sequence, for example Testo, *.txt, Tutti, *.*.
        For Each s As String In MyBase.Filter
            commandSD.AddFilter(s)
        Next

        ' FilterDefault is sent unchanged; the local dialog uses the same number as its
        ' FilterIndex.
        commandSD.parameters.defFilter = MyBase.FilterDefault

        ' The file name is sent only when it is not Nothing; the base class initializes it to an
        ' empty string.
        If Not MyBase.DefaultFileName Is Nothing Then
            commandSD.parameters.fileName = MyBase.DefaultFileName
        End If

        ' The base call serializes and sends the command, maps a ret of "-1" to CANCEL and keeps
        ' any other ret as the path.
        Return MyBase.ShowRemoteDialog()

    End Function

    ''' <summary>The open-file dialog of this machine; the chosen file goes to ReturnedValue.</summary>
    Protected Overrides Sub ShowLocalDialog()
        dlg = New System.Windows.Forms.OpenFileDialog()
        dlg.Title = MyBase.Title
        dlg.InitialDirectory = MyBase.DirectoryDefault
        dlg.DefaultExt = MyBase.ExtensionDefault
        ' Filters are joined into "desc|pattern|..." form; with no filters, a single all-files
        ' entry is shown.
        dlg.Filter = GetFilterString()
        ' Windows Forms counts FilterIndex from 1, so a FilterDefault of 2 selects the second
        ' description/pattern pair.
        dlg.FilterIndex = MyBase.FilterDefault
        dlg.FileName = MyBase.DefaultFileName
        ' On cancel ReturnedValue keeps its earlier content and File stays Nothing, since
        ' ShowDialog reads the path only after OK.
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ReturnedValue = dlg.FileName
            Action = CLSFW_PUBLICENUM.EnumUserAction.OK
        Else
            Action = CLSFW_PUBLICENUM.EnumUserAction.CANCEL
        End If
    End Sub

    ' ******************************************************************************************
    ' End Private Functions
    ' __________________________________________________________________________________________

    Overrides Sub SetFiltersByString(ByVal filters As String)
        ' Filters added this way feed both GetFilterString for the local dialog and the filter
        ' list of the remote command.
        MyBase.SetFiltersByString(filters)
    End Sub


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
