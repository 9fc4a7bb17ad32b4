''' <summary>
''' Exposes a COM-visible factory that hands out framework objects: each getter builds and returns a
''' new instance of one framework class, passing on the caller's RaiseException flag. The factory
''' keeps no state and caches nothing, so two calls to the same getter return two independent
''' objects. When RaiseException is omitted, as a COM client may do with an optional argument, False
''' is passed to the constructor. Each getter is independent of the others, and the calls can come
''' in any order.
''' </summary>
<ComClass(CLSFW_CONSTRUCTOR.ClassId, CLSFW_CONSTRUCTOR.InterfaceId, CLSFW_CONSTRUCTOR.EventsId)> _
Public Class CLSFW_CONSTRUCTOR


#Region "COM GUIDs"

    ''' <summary>
    ''' The three GUIDs fix the COM identity of the class, its interface and its event interface;
    ''' registered clients bind to these values, so changing one breaks existing callers.
    ''' </summary>
    Public Const ClassId As String = "07f57359-10db-4e22-829b-0c12fa6b7364"
    Public Const InterfaceId As String = "25f34988-8b64-4801-9d4b-a47a23c9a5b8"
    Public Const EventsId As String = "3359fd92-3035-4142-a1ba-738fbfb12cb6"

#End Region

    ''' <summary>
    ''' COM activation creates objects only through a public parameterless constructor, which is why
    ''' the parameterized constructors of the framework classes are reached through the getters
    ''' below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "CLSFW_APPLICATION"

    ''' <summary>
    ''' The getters all follow this pattern: the flag goes straight to the constructor and the new
    ''' object is returned without further setup, so any initialisation beyond the flag is up to the
    ''' caller.
    ''' </summary>
    Public Function getCLSFW_APPLICATION(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION
        Return New CLSFW_APPLICATION(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATION_BROWSER"

    Public Function getCLSFW_APPLICATION_BROWSER(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION_BROWSER
        Return New CLSFW_APPLICATION_BROWSER(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATION_DEFAULT"

    Public Function getCLSFW_APPLICATION_DEFAULT(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION_DEFAULT
        Return New CLSFW_APPLICATION_DEFAULT(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATION_EXCEL"

    Public Function getCLSFW_APPLICATION_EXCEL(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION_EXCEL
        Return New CLSFW_APPLICATION_EXCEL(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATION_QLIKVIEW"

    Public Function getCLSFW_APPLICATION_QLIKVIEW(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION_QLIKVIEW
        Return New CLSFW_APPLICATION_QLIKVIEW(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATION_WORD"

    Public Function getCLSFW_APPLICATION_WORD(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATION_WORD
        Return New CLSFW_APPLICATION_WORD(RaiseException)
    End Function

#End Region

#Region "CLSFW_APPLICATIONS"

    ''' <summary>
    ''' Repeated calls give separate instances, so anything set on one returned object is not seen
    ''' by an object from a later call.
    ''' </summary>
    Public Function getCLSFW_APPLICATIONS(Optional ByVal RaiseException As Boolean = False) As CLSFW_APPLICATIONS
        Return New CLSFW_APPLICATIONS(RaiseException)
    End Function

#End Region

#Region "CLSFW_DIALOGFOLDER"

    Public Function getCLSFW_DIALOGFOLDER(Optional ByVal RaiseException As Boolean = False) As CLSFW_DIALOGFOLDER
        Return New CLSFW_DIALOGFOLDER(RaiseException)
    End Function

#End Region

#Region "CLSFW_DIALOGOPENFILE"

    Public Function getCLSFW_DIALOGOPENFILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_DIALOGOPENFILE
        Return New CLSFW_DIALOGOPENFILE(RaiseException)
    End Function

#End Region

#Region "CLSFW_DIALOGSAVEFILE"

    Public Function getCLSFW_DIALOGSAVEFILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_DIALOGSAVEFILE
        Return New CLSFW_DIALOGSAVEFILE(RaiseException)
    End Function

#End Region

#Region "CLSFW_FILE"

    Public Function getCLSFW_FILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_FILE
        Return New CLSFW_FILE(RaiseException)
    End Function

#End Region

#Region "CLSFW_FILEINFO"

    Public Function getCLSFW_FILEINFO(Optional ByVal RaiseException As Boolean = False) As CLSFW_FILEINFO
        Return New CLSFW_FILEINFO(RaiseException)
    End Function

#End Region

#Region "CLSFW_FILES"

    Public Function getCLSFW_FILES(Optional ByVal RaiseException As Boolean = False) As CLSFW_FILES
        Return New CLSFW_FILES(RaiseException)
    End Function

#End Region

#Region "CLSFW_FILESYSTEM"

    Public Function getCLSFW_FILESYSTEM(Optional ByVal RaiseException As Boolean = False) As CLSFW_FILESYSTEM
        Return New CLSFW_FILESYSTEM(RaiseException)
    End Function

#End Region

#Region "CLSFW_FOLDER"

    Public Function getCLSFW_FOLDER(Optional ByVal RaiseException As Boolean = False) As CLSFW_FOLDER
        Return New CLSFW_FOLDER(RaiseException)
    End Function

#End Region

#Region "CLSFW_FOLDERS"

    Public Function getCLSFW_FOLDERS(Optional ByVal RaiseException As Boolean = False) As CLSFW_FOLDERS
        Return New CLSFW_FOLDERS(RaiseException)
    End Function

#End Region

#Region "CLSFW_HTTPREQUEST"

    Public Function getCLSFW_HTTPREQUEST(Optional ByVal RaiseException As Boolean = False) As CLSFW_HTTPREQUEST
        Return New CLSFW_HTTPREQUEST(RaiseException)
    End Function

#End Region

#Region "CLSFW_LOG"

    Public Function getCLSFW_LOG(Optional ByVal RaiseException As Boolean = False) As CLSFW_LOG
        Return New CLSFW_LOG(RaiseException)
    End Function

#End Region

#Region "CLSFW_PRINTER"

    Public Function getCLSFW_PRINTER(Optional ByVal RaiseException As Boolean = False) As CLSFW_PRINTER
        Return New CLSFW_PRINTER(RaiseException)
    End Function

#End Region

#Region "CLSFW_PRINTERS"

    Public Function getCLSFW_PRINTERS(Optional ByVal RaiseException As Boolean = False) As CLSFW_PRINTERS
        Return New CLSFW_PRINTERS(RaiseException)
    End Function

#End Region

#Region "CLSFW_REGISTRIES"

    Public Function getCLSFW_REGISTRIES(Optional ByVal RaiseException As Boolean = False) As CLSFW_REGISTRIES
        Return New CLSFW_REGISTRIES(RaiseException)
    End Function

#End Region

#Region "CLSFW_REGISTRY"

    Public Function getCLSFW_REGISTRY(Optional ByVal RaiseException As Boolean = False) As CLSFW_REGISTRY
        Return New CLSFW_REGISTRY(RaiseException)
    End Function

#End Region

#Region "CLSFW_SERVERAPPLICATION"

    Public Function getCLSFW_SERVERAPPLICATION(Optional ByVal RaiseException As Boolean = False) As CLSFW_SERVERAPPLICATION
        Return New CLSFW_SERVERAPPLICATION(RaiseException)
    End Function

#End Region

#Region "CLSFW_SERVERREGISTRY"

    Public Function getCLSFW_SERVERREGISTRY(Optional ByVal RaiseException As Boolean = False) As CLSFW_SERVERREGISTRY
        Return New CLSFW_SERVERREGISTRY(RaiseException)
    End Function

#End Region

#Region "CLSFW_TCPSOCKET"

    Public Function getCLSFW_TCPSOCKET(Optional ByVal RaiseException As Boolean = False) As CLSFW_TCPSOCKET
        Return New CLSFW_TCPSOCKET(RaiseException)
    End Function

#End Region

#Region "CLSFW_TEXTFILE"

    Public Function getCLSFW_TEXTFILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_TEXTFILE
        Return New CLSFW_TEXTFILE(RaiseException)
    End Function

#End Region

#Region "CLSFW_XMLFILE"

    Public Function getCLSFW_XMLFILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_XMLFILE
        Return New CLSFW_XMLFILE(RaiseException)
    End Function

#End Region

#Region "CLSFW_ZIPFILE"

    ''' <summary>
    ''' A framework class reaches COM callers through this factory only if it has a matching getter
    ''' here.
    ''' </summary>
    Public Function getCLSFW_ZIPFILE(Optional ByVal RaiseException As Boolean = False) As CLSFW_ZIPFILE
        Return New CLSFW_ZIPFILE(RaiseException)
    End Function

#End Region

End Class
