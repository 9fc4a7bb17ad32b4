' Builds the JSON command messages sent to a local agent and turns the agent's JSON replies back
' into typed objects, using Newtonsoft.Json. Each command class derives from WebSGDBase, which
' carries action, handle and reqID. A command's constructor sets subcmd, which is serialized as
' "sub", fills a parameters object, and GetSerializedObject then produces the wire text. Many
' string arguments are Base64-encoded through CLSFW_BASE64CODE on the way out, and the matching
' response properties decode them when read. Replies go through the Shared Deserialize functions:
' most wrap any parse failure in a new Exception, while the dev-mode path raises
' ApplicationException when status is not 1.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Serves only as a container: it declares no instance members, and callers use its nested types
''' and Shared functions without creating a CLSFW_JSONPARSER.
''' </summary>
Friend Class CLSFW_JSONPARSER

#Region "Response Base"
    ''' <summary>
    ''' Header fields shared by every reply. Newtonsoft matches property names regardless of case by
    ''' default, so the agent's "reqID" key fills reqid here. The two hand-built parse paths further
    ''' down read "reqID" by its exact name through JObject instead.
    ''' </summary>
    Protected Friend Class WebSGDResponseBase
        Public Property action As String
        Public Property handle As String
        Public Property reqid As String
        ''' <summary>
        ''' The dev-mode parser treats only status = 1 as success; any other value takes its error
        ''' path, including 0 when the key is missing.
        ''' </summary>
        Public Property status As Integer
    End Class
#End Region


#Region "Command Base"
    'Classe di comando uber
    Protected Friend MustInherit Class WebSGDBase
        ''' <summary>
        ''' The parameterless constructor sets this to "websgd", and CMD_RVBOpenUrl is the only
        ''' subclass shown that overwrites it.
        ''' </summary>
        Public Property action As String

        ''' <summary>
        ''' The wire key is "sub", and Sub is a reserved word in Visual Basic, so the attribute
        ''' keeps that JSON name on a property called subcmd.
        ''' </summary>
        <JsonProperty(PropertyName:="sub")>
        Public Property subcmd As String
        Public Property handle As String
        Public Property reqID As String

        Public Sub New()
            action = "websgd"
        End Sub

        ''' <summary>
        ''' Chains to the parameterless constructor first, so action is already set when handle and
        ''' reqID are stored; each subclass calls this overload and then sets its own subcmd.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String)
            Me.New()
            Me.handle = handle
            Me.reqID = reqid
        End Sub

        ''' <summary>
        ''' Serializes the runtime object, so public properties and public fields declared by the
        ''' subclass, such as parameters, are written alongside the base fields. The result is a
        ''' JSON string even though the return type is Object. No NullValueHandling setting is
        ''' passed, so members left at Nothing appear as null.
        ''' </summary>
        Public Function GetSerializedObject() As Object
            Return JsonConvert.SerializeObject(Me)
        End Function

    End Class

#End Region

#Region "SubCommand Parameters"

    ''' <summary>
    ''' Payload for starting a server-to-client copy. CMD_WebSGDS2CStartCopy fills it: file holds
    ''' Base64 text, while filesize and blocks stay plain numbers.
    ''' </summary>
    Protected Friend Class ParameterS2COpen
        Public Property file As String
        Public Property filesize As Integer
        Public Property blocks As Integer

    End Class

    ''' <summary>
    ''' One block of that copy. block gives its number, and buffer holds the caller's text exactly
    ''' as supplied, with no encoding applied in this code.
    ''' </summary>
    Protected Friend Class ParameterS2CCopyBlock
        Public Property buffer As String
        Public Property block As Integer

    End Class

    Protected Friend Class ParameterC2SCopy
        Public Property file As String
    End Class

    ''' <summary>
    ''' cmd holds the Base64 text set by CMD_WebSGDOpenApp, and flags is copied from that
    ''' constructor's ASyncFlag argument.
    ''' </summary>
    Protected Friend Class ParameterOpenApp
        Public Property cmd As String
        Public Property flags As Integer
    End Class

    ''' <summary>
    ''' Filled by CMD_WebSGDOpenDefaultApp with the encoded verb "open" in cmd, the encoded path in
    ''' filepath and 0 in flags.
    ''' </summary>
    Protected Friend Class ParameterOpenDefaultApp
        Public Property cmd As String
        Public Property flags As Integer
        Public Property filepath As String
    End Class

    ''' <summary>
    ''' Both strings are Base64-encoded by CMD_WebSGDReadRegistry before they are stored.
    ''' </summary>
    Protected Friend Class ParameterReadRegistry
        Public Property key_path As String
        Public Property valueName As String
    End Class

    Protected Friend Class ParameterWriteRegistry
        Public Property key_path As String
        Public Property valueName As String
        ''' <summary>
        ''' Defaults to 1 when the object is built directly; the write command overwrites it with
        ''' its own type argument, which also defaults to 1.
        ''' </summary>
        Public Property valueType As Integer = 1
        ''' <summary>
        ''' Declared As Object, but the only writer shown stores the Base64 text of CStr(value), so
        ''' a number such as 42 is sent as the encoding of "42", not as a JSON number.
        ''' </summary>
        Public Property value As Object
    End Class

    Protected Friend Class ParameterGetFolder
        Public Property folderName As String
    End Class

    Protected Friend Class ParameterGetSpecialFolder
        Public Property folderName As String
    End Class

    ''' <summary>
    ''' String settings for a dialog. Each string setter stores the Base64 form of what it receives,
    ''' and each getter returns that stored form unchanged. Reading a property and assigning the
    ''' result back therefore encodes it a second time.
    ''' </summary>
    Protected Friend Class ParameterShowDialog
        ''' <summary>
        ''' The constructor does not set this, so it stays 0, which matches no DialogType member.
        ''' With no enum string converter applied, it is serialized as its integer value.
        ''' </summary>
        Public Property type As DialogType
        Private ptitle As String
        Public Property title() As String
            Set(ByVal value As String)
                ptitle = CLSFW_BASE64CODE.EncodeBase64(value)
            End Set
            Get
                Return ptitle
            End Get
        End Property
        Private pdefExt As String
        Public Property defExt() As String
            Set(ByVal value As String)
                pdefExt = CLSFW_BASE64CODE.EncodeBase64(value)
            End Set
            Get
                Return pdefExt
            End Get
        End Property
        ''' <summary>
        ''' This class does not encode list entries. CMD_WebSGDShowDialog.AddFilter encodes each
        ''' filter, and items added straight to this list are sent as given.
        ''' </summary>
        Public Property filters As List(Of String)
        Public Property defFilter As Integer
        Private pdefDir As String
        Public Property defDir() As String
            Set(ByVal value As String)
                pdefDir = CLSFW_BASE64CODE.EncodeBase64(value)
            End Set
            Get
                Return pdefDir
            End Get
        End Property
        Private pFileName As String
        Public Property fileName() As String
            Set(ByVal value As String)
                pFileName = CLSFW_BASE64CODE.EncodeBase64(value)
            End Set
            Get
                Return pFileName
            End Get
        End Property
        ''' <summary>
        ''' Unlike the string settings, the flags value is stored without encoding; being unsigned,
        ''' it ranges from 0 to 4294967295.
        ''' </summary>
        Private pFlags As UInteger
        Public Property flags As UInteger
            Set(value As UInteger)
                pFlags = value
            End Set
            Get
                Return pFlags
            End Get
        End Property
        ''' <summary>
        ''' Assigns each string default through its setter, so even the empty defaults pass through
        ''' EncodeBase64. filters starts as an empty list, so AddFilter can append without a null
        ''' check.
        ''' </summary>
        Public Sub New()
            title = ""
            defExt = ""
            filters = New List(Of String)
            defFilter = 0
            defDir = ""
            fileName = ""
            flags = 0
        End Sub

    End Class

    Protected Friend Class ParameterFileInfo
        Public Property file As String
    End Class

    ''' <summary>
    ''' Defaults are paperSize 1, copies 1, landscape, fitToPage and duplex 0, tray 0, and an empty
    ''' pageRange and password. CMD_WebSGDPrintPDF sets only printerName and file, so the other
    ''' options keep these values unless they are changed on the object afterwards.
    ''' </summary>
    Protected Friend Class ParameterPrintPDF
        Public Property printerName As String
        Public Property file As String
        Public Property paperSize As Integer = 1
        Public Property copies As Integer = 1
        Public Property landscape As Integer = 0
        Public Property fitToPage As Integer = 0
        Public Property duplex As Integer = 0
        Public Property pageRange As String = ""
        Public Property password As String = ""
        Public Property tray As Integer = 0
    End Class

    ''' <summary>
    ''' flags stays 0 because CMD_WebSGDGetFiles sets only path and pattern.
    ''' </summary>
    Protected Friend Class ParameterGetFiles
        Public Property path As String
        Public Property pattern As String
        Public Property flags As Integer = 0
    End Class

    ''' <summary>
    ''' CMD_WebSGDGetMedia Base64-encodes both values before storing them.
    ''' </summary>
    Protected Friend Class ParameterGetMedia
        Public Property printerName As String
        Public Property printerPort As String
    End Class

    Protected Friend Class ParameterDeleteFile
        Public Property file As String
    End Class

    Protected Friend Class ParameterDeleteDir
        Public Property dirName As String
        ''' <summary>
        ''' Serialized as JSON true or false.
        ''' </summary>
        Public Property recursive As Boolean
    End Class

    Protected Friend Class ParameterCreateDir
        Public Property dirName As String
    End Class

    ''' <summary>
    ''' Filled by CMD_WebSGDGetUrl with the Base64 text of the URL it receives.
    ''' </summary>
    Protected Friend Class ParameterGetUrl
        Public Property u As String
    End Class

    Protected Friend Class ParameterOpenUrl
        Public Property url As String
    End Class

    Protected Friend Class ParameterPrintGetInfo
        Public Property printerName As String
    End Class

    Protected Friend Class ParameterTCPConnect
        Public Property host As String
        Public Property port As Integer
        Public Property timeout As Integer
    End Class

    Protected Friend Class ParameterTCPSend
        Public Property handle As Integer
        Public Property data As String
        Public Property timeout As Integer
    End Class

    Protected Friend Class ParameterTCPRecv
        Public Property handle As Integer
        Public Property length As Integer
        Public Property timeout As Integer
    End Class

    Protected Friend Class ParameterTCPClose
        Public Property handle As Integer
    End Class

    ''' <summary>
    ''' Public fields rather than properties; Newtonsoft serializes public fields by default, so
    ''' printerName still appears in the JSON.
    ''' </summary>
    Protected Friend Class ParameterPrinterName
        Public printerName As String
    End Class

    ''' <summary>
    ''' CMD_WebSGDOcaView stores both paths here as Base64 text.
    ''' </summary>
    Protected Friend Class ParameterOcaView
        Public input As String
        Public output As String
    End Class

    ''' <summary>
    ''' All four values are Base64-encoded by CMD_WebSGDQlikViewOpen, including serial when it is
    ''' empty.
    ''' </summary>
    Protected Friend Class ParameterQlikViewOpen
        Public docName As String
        Public userName As String
        Public password As String
        Public serial As String
    End Class

    ''' <summary>
    ''' Shared by the two dev-mode commands and reused as the reply shape in
    ''' WebSGDResponseGetDevMode. rawData holds the standard Base64 of a byte array made with
    ''' Convert.ToBase64String, while printerName is encoded with CLSFW_BASE64CODE.
    ''' </summary>
    Protected Friend Class ParameterDevMode
        Public printerName As String
        Public driverVersion As Integer
        Public totalSize As Integer
        Public rawData As String
    End Class

    ''' <summary>
    ''' method and mode are enums and are serialized as numbers. filename is Base64-encoded by
    ''' CMD_WebSGDSign, and params nests the settings of the reader or remote service.
    ''' </summary>
    Protected Friend Class ParameterSign
        Public Property method As CLSFW_SIGNDEVICES.SignMethod
        Public Property filename As String
        Public Property mode As CLSFW_SIGNDEVICES.SignMode
        Public Property params As ParameterSignParams
    End Class

    ''' <summary>
    ''' CMD_WebSGDSign copies these values into the command one by one, and no Base64 step is
    ''' applied to any of them.
    ''' </summary>
    Protected Friend Class ParameterSignParams
        Public Property ReaderName As String
        Public Property Pin As String
        Public Property LogFileName As String
        Public Property OverwriteLog As Int16
        Public Property UsernameRS As String
        Public Property PasswordRS As String
        Public Property OtpRSId As String
        Public Property OtpRS As String
    End Class

    ''' <summary>
    ''' Both flags are sent as JSON booleans; CMD_WebSGDSignGetDevices sets each one from its
    ''' arguments.
    ''' </summary>
    Protected Friend Class ParameterGetDevices
        Public Property getCertificates As Boolean
        Public Property onlyLocal As Boolean
    End Class

    ''' <summary>
    ''' Same defaults as ParameterPrintPDF, except that the document comes from url and the password
    ''' key is pwd.
    ''' </summary>
    Protected Friend Class ParameterPrintRemotePDF
        Public Property printerName As String
        Public Property url As String
        Public Property paperSize As Integer = 1
        Public Property copies As Integer = 1
        Public Property landscape As Integer = 0
        Public Property fitToPage As Integer = 0
        Public Property duplex As Integer = 0
        Public Property pageRange As String = ""
        Public Property pwd As String = ""
        Public Property tray As Integer = 0
    End Class

    ''' <summary>
    ''' CMD_WebSGDSaveUrl stores both values as given, without encoding.
    ''' </summary>
    Protected Friend Class ParameterSaveUrl
        Public Property fileName As String
        Public Property url As String
    End Class

#End Region

#Region "Command Classes"
    ''' <summary>
    ''' Opens a server-to-client copy. The two-argument constructor leaves the payload at Nothing
    ''' and 0 for the caller to fill, and the longer one fills it.
    ''' </summary>
    Protected Friend Class CMD_WebSGDS2CStartCopy : Inherits WebSGDBase
        Public Property parameters As New ParameterS2COpen

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_s2c_open"
        End Sub

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal blocks As String, ByVal filesize As Integer, ByVal file As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_s2c_open"
            ' blocks arrives as text and CType converts it, so "12" becomes 12, while non-numeric
            ' text such as "abc" raises InvalidCastException before the command exists.
            parameters.blocks = CType(blocks, Integer)
            parameters.filesize = filesize
            ' Only the path is encoded; filesize and blocks go out as plain numbers.
            parameters.file = CLSFW_BASE64CODE.EncodeBase64(file)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDS2CCopyBlock : Inherits WebSGDBase
        Public Property parameters As New ParameterS2CCopyBlock

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_s2c_block"
        End Sub

        ''' <summary>
        ''' Carries one block: the block number and the caller's buffer, both stored unchanged.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal blocknum As Integer, ByVal buffer As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_s2c_block"
            parameters.block = blocknum
            parameters.buffer = buffer
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDC2SCopy : Inherits WebSGDBase
        Public Property parameters As New ParameterC2SCopy

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_c2s"
        End Sub

        ''' <summary>
        ''' The path is the only parameter, and it is sent Base64-encoded under the key file.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal filepath As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_c2s"
            parameters.file = CLSFW_BASE64CODE.EncodeBase64(filepath)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDOpenApp : Inherits WebSGDBase
        Public Property parameters As New ParameterOpenApp

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "exec"
        End Sub

        ''' <summary>
        ''' Chains to the two-argument constructor, which sets subcmd "exec", then encodes the
        ''' command line. flags takes ASyncFlag, which is 1 when omitted.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal cmd As String, Optional ByVal ASyncFlag As Integer = 1)
            Me.New(handle, reqid)
            parameters.cmd = CLSFW_BASE64CODE.EncodeBase64(cmd)
            parameters.flags = ASyncFlag
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDOpenDefaultApp : Inherits WebSGDBase
        Public Property parameters As New ParameterOpenDefaultApp

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "shellexec"
        End Sub

        ''' <summary>
        ''' Chains to the short constructor for subcmd "shellexec". The verb "open" is
        ''' Base64-encoded just like the path, and flags is fixed at 0.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal filepath As String)
            Me.New(handle, reqid)
            parameters.cmd = CLSFW_BASE64CODE.EncodeBase64("open")
            parameters.filepath = CLSFW_BASE64CODE.EncodeBase64(filepath)
            parameters.flags = 0
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDGetFolder : Inherits WebSGDBase
        Public Property parameters As New ParameterGetFolder

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "reg_get_folder"
        End Sub

        ''' <summary>
        ''' Chains to the short constructor for subcmd "reg_get_folder", then encodes the folder
        ''' name; the short form alone leaves folderName Nothing, which is sent as null.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal folderName As String)
            Me.New(handle, reqid)
            parameters.folderName = CLSFW_BASE64CODE.EncodeBase64(folderName)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDReadRegistry : Inherits WebSGDBase
        Public Property parameters As New ParameterReadRegistry

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "reg_read_value"
        End Sub

        ''' <summary>
        ''' Calls the base constructor directly, so subcmd is assigned here again instead of through
        ''' chaining; the key path and the value name are both encoded.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal key_path As String, _
                       ByVal valuename As String)
            MyBase.New(handle, reqid)
            subcmd = "reg_read_value"
            parameters.key_path = CLSFW_BASE64CODE.EncodeBase64(key_path)
            parameters.valueName = CLSFW_BASE64CODE.EncodeBase64(valuename)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDWriteRegistry : Inherits WebSGDBase
        Public Property parameters As New ParameterWriteRegistry

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "reg_write_value"
        End Sub

        ''' <summary>
        ''' type is an Int16 and widens into the Integer valueType. CStr turns value into text
        ''' before encoding, so a value with no string conversion makes CStr throw
        ''' InvalidCastException.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal key_path As String, _
                       ByVal valuename As String, ByVal value As Object, Optional type As Int16 = 1)
            MyBase.New(handle, reqid)
            subcmd = "reg_write_value"
            parameters.key_path = CLSFW_BASE64CODE.EncodeBase64(key_path)
            parameters.valueName = CLSFW_BASE64CODE.EncodeBase64(valuename)
            parameters.value = CLSFW_BASE64CODE.EncodeBase64(CStr(value))
            parameters.valueType = type
        End Sub
    End Class

    ''' <summary>
    ''' The constructor sets only subcmd. Dialog settings are assigned through the parameters
    ''' object, whose setters do the encoding, and filters are added through AddFilter.
    ''' </summary>
    Protected Friend Class CMD_WebSGDShowDialog : Inherits WebSGDBase
        Public Property parameters As New ParameterShowDialog

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_dialog"
        End Sub

        ''' <summary>
        ''' Encodes the filter text before storing it, in line with the encoded string settings of
        ''' ParameterShowDialog.
        ''' </summary>
        Public Sub AddFilter(ByVal value As String)
            parameters.filters.Add(CLSFW_BASE64CODE.EncodeBase64(value))
        End Sub
    End Class

    ''' <summary>
    ''' Here parameters is a public field rather than a property, but it is serialized the same way.
    ''' </summary>
    Protected Friend Class CMD_WebSGDFileInfo : Inherits WebSGDBase
        Public parameters As New ParameterFileInfo

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal file As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_fileinfo"
            parameters.file = CLSFW_BASE64CODE.EncodeBase64(file)
        End Sub
    End Class

    ''' <summary>
    ''' printer and file are stored as given, without Base64, and every other print option keeps its
    ''' ParameterPrintPDF default.
    ''' </summary>
    Protected Friend Class CMD_WebSGDPrintPDF : Inherits WebSGDBase
        Public parameters As New ParameterPrintPDF

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal printer As String, _
                       ByVal file As String)
            MyBase.New(handle, reqid)
            subcmd = "print_pdf"
            parameters.printerName = printer
            parameters.file = file
        End Sub
    End Class

    ''' <summary>
    ''' path and pattern are sent unencoded, and flags keeps its default of 0.
    ''' </summary>
    Protected Friend Class CMD_WebSGDGetFiles : Inherits WebSGDBase
        Public parameters As New ParameterGetFiles
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal path As String, ByVal pattern As String)
            MyBase.New(handle, reqid)
            subcmd = "getFiles"
            parameters.path = path
            parameters.pattern = pattern
        End Sub
    End Class

    ''' <summary>
    ''' Here parameters is an empty string rather than an object, so the JSON for this command
    ''' carries "parameters":"".
    ''' </summary>
    Protected Friend Class CMD_WebSGDCPrinterList : Inherits WebSGDBase
        Public Property parameters() As String = ""
        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "printer_list"
        End Sub
    End Class

    ''' <summary>
    ''' Has no parameters member, so only action, sub, handle and reqID are serialized.
    ''' </summary>
    Protected Friend Class CMD_WebSGDGetHostName : Inherits WebSGDBase
        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "gethostname"
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDGetMedia : Inherits WebSGDBase
        Public Property parameters As New ParameterGetMedia

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal printerName As String, _
                       ByVal printerPort As String)
            MyBase.New(handle, reqid)
            subcmd = "get_media"
            ' The printer name and the port are each Base64-encoded.
            parameters.printerName = CLSFW_BASE64CODE.EncodeBase64(printerName)
            parameters.printerPort = CLSFW_BASE64CODE.EncodeBase64(printerPort)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDDeleteFile : Inherits WebSGDBase
        Public parameters As New ParameterDeleteFile

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal file As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_delete"
            parameters.file = CLSFW_BASE64CODE.EncodeBase64(file)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDDeleteDir : Inherits WebSGDBase
        Public parameters As New ParameterDeleteDir

        ''' <summary>
        ''' recursive defaults to True, so a call that omits it sends recursive true.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal dirName As String, _
                       Optional ByVal recursive As Boolean = True)
            MyBase.New(handle, reqid)
            subcmd = "fs_rmdir"
            parameters.dirName = CLSFW_BASE64CODE.EncodeBase64(dirName)
            parameters.recursive = recursive
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDCreateDir : Inherits WebSGDBase
        Public parameters As New ParameterCreateDir

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal dirName As String)
            MyBase.New(handle, reqid)
            subcmd = "fs_mkdir"
            parameters.dirName = CLSFW_BASE64CODE.EncodeBase64(dirName)
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDGetUrl : Inherits WebSGDBase
        Public parameters As New ParameterGetUrl

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal URL As String)
            MyBase.New(handle, reqid)
            subcmd = "getURL"
            parameters.u = CLSFW_BASE64CODE.EncodeBase64(URL)
        End Sub
    End Class

    ''' <summary>
    ''' Declares no parameters member, so the message carries only the base fields and subcmd
    ''' "enum_printers".
    ''' </summary>
    Protected Friend Class CMD_WebSGDEnumPrinters : Inherits WebSGDBase
        Public Sub New(ByVal handle As String, ByVal reqid As String, Optional ByVal PrinterName As String = "")
            MyBase.New(handle, reqid)
            subcmd = "enum_printers"
        End Sub

    End Class

    Protected Friend Class CMD_WebSGDPrintGetInfo : Inherits WebSGDBase
        Public parameters As New ParameterPrintGetInfo

        Public Sub New(ByVal handle As String, ByVal reqid As String, Optional ByVal PrinterName As String = "")
            MyBase.New(handle, reqid)
            subcmd = "print_get_info"
            ' When no printer name is given, the default "" still goes through EncodeBase64 and is
            ' sent.
            parameters.printerName = CLSFW_BASE64CODE.EncodeBase64(PrinterName)


        End Sub

    End Class

    Protected Friend Class CMD_WebSGDGetDefaultDevMode : Inherits WebSGDBase
        Public Property parameters As New ParameterPrinterName

        Public Sub New(handle As String, reqid As String, printerName As String)
            MyBase.New(handle, reqid)

            ' The base constructor has already run when this check throws; a null or empty name
            ' raises ArgumentNullException, and no command object is returned.
            If String.IsNullOrEmpty(printerName) Then
                Throw New ArgumentNullException("printerName")
            End If

            subcmd = "dm_default"
            parameters.printerName = CLSFW_BASE64CODE.EncodeBase64(printerName)
        End Sub

        ''' <summary>
        ''' Gives short log text, for example "command: dm_default"; the parameters are left out.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("command: {0}", Me.subcmd)
        End Function
    End Class

    ''' <summary>
    ''' printer and url are stored as given, and the password travels under the key pwd with its
    ''' empty default.
    ''' </summary>
    Protected Friend Class CMD_WebSGDPrintRemotePDF : Inherits WebSGDBase
        Public parameters As New ParameterPrintRemotePDF

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal printer As String, _
                       ByVal url As String)
            MyBase.New(handle, reqid)
            subcmd = "printRemotePDF"
            parameters.printerName = printer
            parameters.url = url
        End Sub
    End Class

    ''' <summary>
    ''' Both values are stored unencoded, under the keys fileName and url.
    ''' </summary>
    Protected Friend Class CMD_WebSGDSaveUrl : Inherits WebSGDBase
        Public parameters As New ParameterSaveUrl

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal fileName As String, _
                       ByVal url As String)
            MyBase.New(handle, reqid)
            subcmd = "saveUrl"
            parameters.fileName = fileName
            parameters.url = url
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDGetDevModeUsingConfigDialog : Inherits WebSGDBase
        Public Property parameters As New ParameterDevMode

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal printerName As String,
                       ByVal existingDevmode As CLSFW_DEVMODE)

            MyBase.New(handle, reqid)
            If String.IsNullOrEmpty(printerName) Then
                Throw New ArgumentNullException("printerName")
            End If

            subcmd = "dm_dialog"
            parameters.printerName = CLSFW_BASE64CODE.EncodeBase64(printerName)
            ' existingDevmode is optional. When it is Nothing, driverVersion and totalSize stay 0
            ' and rawData stays Nothing, which is serialized as null.
            If (existingDevmode IsNot Nothing) Then
                parameters.driverVersion = existingDevmode.DriverVersion
                parameters.totalSize = existingDevmode.TotalSize
                ' Convert.ToBase64String throws ArgumentNullException when RawData is Nothing, so
                ' a supplied dev mode has to carry its bytes.
                parameters.rawData = Convert.ToBase64String(existingDevmode.RawData)
            End If
        End Sub

    End Class

    Protected Friend Class CMD_WebSGDChangeDevModeDefaultSettings : Inherits WebSGDBase
        Public Property parameters As New ParameterDevMode

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal devmode As CLSFW_DEVMODE)

            MyBase.New(handle, reqid)
            ' Unlike the dialog command, this command requires a dev mode, and the printer name is
            ' also taken from it.
            If (devmode Is Nothing) Then
                Throw New ArgumentNullException("devmode")
            End If

            subcmd = "dm_settings"
            ' The printer name comes from the dev mode object itself rather than from a separate
            ' argument.
            parameters.printerName = CLSFW_BASE64CODE.EncodeBase64(devmode.PrinterName)
            parameters.driverVersion = devmode.DriverVersion
            parameters.totalSize = devmode.TotalSize
            parameters.rawData = Convert.ToBase64String(devmode.RawData)
        End Sub

    End Class

    Protected Friend Class CMD_WebSGDGetSpecialFolder : Inherits WebSGDBase
        Public Property parameters As New ParameterGetSpecialFolder

        ''' <summary>
        ''' This form leaves folderName Nothing, so it is sent as null; the three-argument form
        ''' chains here and then encodes the given name.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "getspecialfolders"
        End Sub

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal folderName As String)
            Me.New(handle, reqid)
            parameters.folderName = CLSFW_BASE64CODE.EncodeBase64(folderName)
        End Sub
    End Class

    ''' <summary>
    ''' Has no parameters member; the reply is read with DeserializeResponseSignGetVersion.
    ''' </summary>
    Protected Friend Class CMD_WebSGDSignGetVersion : Inherits WebSGDBase

        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            subcmd = "FC_getVersion"
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDSignGetDevices : Inherits WebSGDBase
        Public Property parameters As ParameterGetDevices

        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal getCertificates As Boolean, ByVal onlyLocal As Boolean)
            MyBase.New(handle, reqid)
            subcmd = "FC_getDevices"
            ' parameters has no initializer, so it is created here before its two flags are set.
            parameters = New ParameterGetDevices
            parameters.getCertificates = getCertificates
            parameters.onlyLocal = onlyLocal
        End Sub
    End Class

    Protected Friend Class CMD_WebSGDSign : Inherits WebSGDBase
        Public Property parameters As ParameterSign
        ''' <summary>
        ''' params must not be Nothing, because the copy below reads each of its members and would
        ''' throw NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal method As CLSFW_SIGNDEVICES.SignMethod, ByVal mode As CLSFW_SIGNDEVICES.SignMode, ByVal file As String, ByVal params As ParameterSignParams)
            MyBase.New(handle, reqid)
            subcmd = "FC_sign"
            parameters = New ParameterSign
            ' A new ParameterSignParams is filled one field at a time, so later changes to the
            ' caller's params object do not alter this command.
            parameters.params = New ParameterSignParams
            parameters.method = method
            parameters.mode = mode
            ' Only the file name is encoded; the PIN, user name, passwords and OTP values keep the
            ' form the caller gave them.
            parameters.filename = CLSFW_BASE64CODE.EncodeBase64(file)
            parameters.params.ReaderName = params.ReaderName
            parameters.params.Pin = params.Pin
            parameters.params.LogFileName = params.LogFileName
            parameters.params.OverwriteLog = params.OverwriteLog
            parameters.params.UsernameRS = params.UsernameRS
            parameters.params.PasswordRS = params.PasswordRS
            parameters.params.OtpRSId = params.OtpRSId
            parameters.params.OtpRS = params.OtpRS
        End Sub

    End Class

    Protected Friend Class CMD_WebSGDOcaView : Inherits WebSGDBase
        Public Property parameters As ParameterOcaView

        Public Sub New(ByVal handle As String, ByVal reqid As String,
                       ByVal inputPath As String, ByVal outputPath As String)

            MyBase.New(handle, reqid)
            ' Both paths are checked after the base constructor has run; an empty input path or an
            ' empty output path raises ArgumentNullException.
            If String.IsNullOrEmpty(inputPath) Then
                Throw New ArgumentNullException("inputPath")
            End If

            If String.IsNullOrEmpty(outputPath) Then
                Throw New ArgumentNullException("outpathPath")
            End If

            subcmd = "ocaView"
            parameters = New ParameterOcaView
            parameters.input = CLSFW_BASE64CODE.EncodeBase64(inputPath)
            parameters.output = CLSFW_BASE64CODE.EncodeBase64(outputPath)
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("command: {0}", Me.subcmd)
        End Function

    End Class

    Protected Friend Class CMD_WebSGDQlikViewOpen : Inherits WebSGDBase
        Public Property parameters As ParameterQlikViewOpen

        Public Sub New(ByVal handle As String, ByVal reqid As String,
                       ByVal docName As String, ByVal userName As String, ByVal password As String, ByVal serial As String)
            MyBase.New(handle, reqid)
            ' docName, userName and password are required, while serial may be empty and is still
            ' passed through EncodeBase64.
            If String.IsNullOrEmpty(docName) Then
                Throw New ArgumentNullException("docName")
            End If

            If String.IsNullOrEmpty(userName) Then
                Throw New ArgumentNullException("userName")
            End If

            If String.IsNullOrEmpty(password) Then
                Throw New ArgumentNullException("password")
            End If

            subcmd = "qlikViewOpen"
            parameters = New ParameterQlikViewOpen
            parameters.docName = CLSFW_BASE64CODE.EncodeBase64(docName)
            parameters.userName = CLSFW_BASE64CODE.EncodeBase64(userName)
            parameters.password = CLSFW_BASE64CODE.EncodeBase64(password)
            parameters.serial = CLSFW_BASE64CODE.EncodeBase64(serial)
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("command: {0}", Me.subcmd)
        End Function

    End Class

    ''' <summary>
    ''' Replaces action with "system", so this message leaves the "websgd" action. url is a
    ''' top-level member, not nested under parameters, and it is sent unencoded.
    ''' </summary>
    Protected Friend Class CMD_RVBOpenUrl : Inherits WebSGDBase
        Public Property url As String
        Public Property _cx As Int16 'reserved flag used by RVB
        Public Sub New(ByVal handle As String, ByVal reqid As String)
            MyBase.New(handle, reqid)
            action = "system"
            subcmd = "openurl"
            _cx = 1
        End Sub

        ''' <summary>
        ''' Chains to the short constructor, so action, subcmd and _cx are set before url is stored.
        ''' </summary>
        Public Sub New(ByVal handle As String, ByVal reqid As String, ByVal url As String)
            Me.New(handle, reqid)
            Me.url = url
        End Sub

    End Class

#End Region

#Region "Response Classes"

    ''' <summary>
    ''' Generic reply whose ret is read as an integer; a non-numeric ret makes DeserializeResponse
    ''' fail and wrap the error.
    ''' </summary>
    Protected Friend Class WebSGDResponse : Inherits WebSGDResponseBase
        Public Property ret As Integer
    End Class

    ''' <summary>
    ''' Same header, with ret kept as plain text and not decoded.
    ''' </summary>
    Protected Friend Class WebSGDResponseShell : Inherits WebSGDResponseBase
        Public Property ret As String
    End Class

    ''' <summary>
    ''' The setter keeps the raw reply text, and the getter decodes it on every read. Newtonsoft
    ''' also uses the getter when serializing, so serializing this object writes the decoded text.
    ''' </summary>
    Protected Friend Class WebSGDResponseFolder : Inherits WebSGDResponseBase
        Private pRet As String
        Public Property ret() As String
            Set(ByVal value As String)
                pRet = value
            End Set
            Get
                Return CLSFW_BASE64CODE.DecodeBase64(pRet)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' valueType is kept as received, while value is decoded from Base64 each time it is read.
    ''' </summary>
    Protected Friend Class ResponseReadReg
        Public Property valueType As Integer
        Private pValue As String
        Public Property value() As String
            Set(ByVal value As String)
                pValue = value
            End Set
            Get
                Return CLSFW_BASE64CODE.DecodeBase64(pValue)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ret starts as an empty ResponseReadReg, and deserialization fills it from the reply's ret
    ''' object.
    ''' </summary>
    Protected Friend Class WebSGDResponseReadReg : Inherits WebSGDResponseBase
        Public Property ret As New ResponseReadReg
    End Class

    Protected Friend Class WebSGDResponseWriteReg : Inherits WebSGDResponseBase
        Public Property ret As Integer
    End Class

    ''' <summary>
    ''' fileName is decoded from Base64 on read, while errCode is a plain integer.
    ''' </summary>
    Protected Friend Class ResponseDialog
        Private pFileName As String
        Public Property fileName() As String
            Set(ByVal value As String)
                pFileName = value
            End Set
            Get
                Return CLSFW_BASE64CODE.DecodeBase64(pFileName)
            End Get
        End Property
        Public Property errCode As Integer
    End Class

    Protected Friend Class WebSGDResponseDialog : Inherits WebSGDResponseBase
        Private pRet As String
        Public Property ret() As String
            Get
                ' Early Release di rilascio 621 non decodificava il buffer
                Dim test As Long = 0
                ' Text that parses as a Long, such as "0" or "-1", is returned unchanged, and
                ' anything else is decoded as Base64. A purely numeric Base64 value such as "1234"
                ' therefore also comes back as it is.
                If Long.TryParse(pRet, test) Then
                    Return pRet
                Else
                    Return CLSFW_BASE64CODE.DecodeBase64(pRet)
                End If
            End Get
            Set(ByVal value As String)
                pRet = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' These values are serialized into ParameterShowDialog.type. There are no members for 0 or 1.
    ''' </summary>
    Public Enum DialogType As Integer
        OPENFILE = 2
        SAVEFILE = 3
        OPENFOLDER = 4
    End Enum

    ''' <summary>
    ''' The URL result is decoded from Base64 on every read of ret.
    ''' </summary>
    Protected Friend Class WebSGDResponseGetUrl : Inherits WebSGDResponseBase
        Private pRet As String
        Public Property ret() As String
            Set(ByVal value As String)
                pRet = value
            End Set
            Get
                Return CLSFW_BASE64CODE.DecodeBase64(pRet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Long values, so sizes and block counts beyond the Integer range still bind.
    ''' </summary>
    Protected Friend Class ResponseC2SCopyStart
        Public Property fileSize As Long
        Public Property blocks As Long
    End Class

    Protected Friend Class ResponseC2SCopyBlock
        Public Property block As Long
        Private pBuffer As String
        Public Property buffer As String
            Set(ByVal value As String)
                pBuffer = value
            End Set
            Get
                ' Returned exactly as received, with no Base64 decoding, unlike most text results
                ' here.
                Return pBuffer
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Public fields filled by name from the agent's JSON. The lists papers and formInfos stay
    ''' Nothing when the reply leaves them out, so callers must check them before iterating.
    ''' </summary>
    Protected Friend Class ResponsePrinterDetail
        Public color As Integer
        Public orientation As Integer
        Public port As String
        Public printer_number As Integer
        Public name As String
        Public driver As String
        Public copies As Integer
        Public driver_version As Integer
        Public is_default As Integer
        Public quality As Integer
        Public duplex As Integer
        Public curr_collate As Integer
        Public collate As Integer
        Public paperSize As Integer
        'curr_tray, papers, formInfos supportati da SGD610_01
        Public curr_tray As Integer
        Public curr_color As Integer
        Public curr_copies As Integer
        Public curr_orientation As Integer
        Public papers As List(Of Integer)
        Public formInfos As List(Of FormInfo)
    End Class

    Protected Friend Class FormInfo
        Public name As String
        Public flags As Integer
        Public size As FormSize
        Public imageableArea As FormImageableArea
        ''' <summary>
        ''' flags 0 is user-defined, 1 built-in and 2 printer-defined. At most one of these three
        ''' properties is True, and for any other value all three are False.
        ''' </summary>
        Public ReadOnly Property IsUserDefined As Boolean
            Get
                Return Me.flags = 0
            End Get
        End Property
        Public ReadOnly Property IsBuiltinDefined As Boolean
            Get
                Return Me.flags = 1
            End Get
        End Property
        Public ReadOnly Property IsPrinterDefined As Boolean
            Get
                Return Me.flags = 2
            End Get
        End Property
        ''' <summary>
        ''' The nested size and imageableArea use their own ToString, and a member that is Nothing
        ''' prints as empty, for example "name:A4,flags:1,size:w:10,h:20,imageableArea:".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("name:{0},flags:{1},size:{2},imageableArea:{3}",
                                 name, flags, size, imageableArea)
        End Function
    End Class

    Friend Class FormSize
        Public width As Integer
        Public height As Integer
        Public Overrides Function ToString() As String
            Return String.Format("w:{0},h:{1}", width, height)
        End Function
    End Class

    ''' <summary>
    ''' Holds four integer edges. ToString lists them in the order left, top, bottom, right, not
    ''' clockwise.
    ''' </summary>
    Friend Class FormImageableArea
        Public left As Integer
        Public top As Integer
        Public bottom As Integer
        Public right As Integer
        Public Overrides Function ToString() As String
            Return String.Format("l:{0},t:{1},b:{2},r:{3}", left, top, bottom, right)
        End Function
    End Class

    Protected Friend Class ResponsePrinterList
        Public data As List(Of ResponsePrinterDetail)
    End Class

    ''' <summary>
    ''' Three parallel lists; each stays Nothing if the reply omits it.
    ''' </summary>
    Protected Friend Class ResponseGetMedia
        Public trays As List(Of Integer)
        Public papers As List(Of Integer)
        Public trayNames As List(Of String)
    End Class

    Protected Friend Class ResponseFileInfo
        Public Property size As Long
        Private pDate As String
        ''' <summary>
        ''' The wire key is "date", and Date is a reserved word in Visual Basic, so the attribute
        ''' maps that key onto filedate. The date is decoded from Base64 on read.
        ''' </summary>
        <JsonProperty(PropertyName:="date")>
        Public Property filedate() As String
            Set(ByVal value As String)
                pDate = value
            End Set
            Get
                ' The time value below is stored raw and decoded on read in the same way.
                Return CLSFW_BASE64CODE.DecodeBase64(pDate)
            End Get
        End Property

        Private pTime As String
        Public Property time() As String
            Set(ByVal value As String)
                pTime = value
            End Set
            Get
                Return CLSFW_BASE64CODE.DecodeBase64(pTime)
            End Get
        End Property
    End Class

    Protected Friend Class ResponseEnumPrinters
        Private pPrinter As String
        Public Property printer() As String
            Set(ByVal value As String)
                pPrinter = value
            End Set
            Get
                Return pPrinter
            End Get
        End Property
        Private pIsDefault As Boolean
        ''' <summary>
        ''' Default is also a Visual Basic keyword, so the JSON key "default" is mapped onto
        ''' IsDefault by this attribute.
        ''' </summary>
        <JsonProperty(PropertyName:="default")>
        Public Property IsDefault() As Boolean
            Set(ByVal value As Boolean)
                pIsDefault = value
            End Set
            Get
                Return pIsDefault
            End Get
        End Property
    End Class

    Protected Friend Class WebSGDResponseC2SStart : Inherits WebSGDResponseBase
        ''' <summary>
        ''' ret starts as an empty object, so it is never Nothing even when the reply has no ret
        ''' key.
        ''' </summary>
        Public Property ret() As New ResponseC2SCopyStart
    End Class

    Protected Friend Class WebSGDResponseC2SCopy : Inherits WebSGDResponseBase
        Public Property ret() As New ResponseC2SCopyBlock
    End Class

    Protected Friend Class WebSGDResponseFileInfo : Inherits WebSGDResponseBase
        Public Property ret As New ResponseFileInfo
    End Class

    ''' <summary>
    ''' ret is Nothing when the reply carries null or has no ret key.
    ''' </summary>
    Protected Friend Class WebSGDResponsePrinterList : Inherits WebSGDResponseBase
        Public Property ret As List(Of ResponsePrinterDetail)
    End Class

    Protected Friend Class WebSGDResponseGetHostName : Inherits WebSGDResponseBase
        Public Property ret As String
    End Class

    Protected Friend Class WebSGDResponseGetMedia : Inherits WebSGDResponseBase
        Public Property ret As New ResponseGetMedia
    End Class

    Protected Friend Class WebSGDResponseEnumPrinters : Inherits WebSGDResponseBase
        Public Property ret As List(Of ResponseEnumPrinters)
    End Class

    Protected Friend Class WebSGDResponsePrintGetInfo : Inherits WebSGDResponseBase
        Public Property ret As ResponsePrinterDetail
    End Class

    ''' <summary>
    ''' Reuses ParameterDevMode as the reply shape, so rawData arrives as Base64 text for the caller
    ''' to decode.
    ''' </summary>
    Protected Friend Class WebSGDResponseGetDevMode : Inherits WebSGDResponseBase
        Public Property ret As ParameterDevMode
    End Class

    ''' <summary>
    ''' Public fields taken as received, with no Base64 decoding; DeserializeResponseSpecialFolder
    ''' sets all five to "" when ret is null.
    ''' </summary>
    Protected Friend Class WebSGDResponseSpecialFolderDetail
        Public home As String
        Public desktop As String
        Public documents As String
        Public temp As String
        Public workDir As String
    End Class

    Protected Friend Class WebSGDResponseSpecialFolder : Inherits WebSGDResponseBase
        Public ret As WebSGDResponseSpecialFolderDetail
    End Class

    Protected Friend Class WebSGDResponseSignErrorDetail
        Public value As Long
        Public msg As String
    End Class

    ''' <summary>
    ''' ret is bound as an object with a numeric value and a msg text.
    ''' </summary>
    Protected Friend Class WebSGDResponseSignError : Inherits WebSGDResponseBase
        Public ret As WebSGDResponseSignErrorDetail
    End Class

    Protected Friend Class WebSGDResponseSignGetVersion : Inherits WebSGDResponseBase
        Public ret As String
    End Class

    Protected Friend Class WebSGDResponseGetFiles : Inherits WebSGDResponseBase
        Public ret As List(Of String)
    End Class

    Protected Friend Class WebSGDResponseSignGetDeviceCertificateDetailIssuer
        Public CommonName As String
        Public Country As String
        Public Organization As String
        Public OrganizationUnit As String
    End Class

    Protected Friend Class WebSGDResponseSignGetDeviceCertificateDetailSubject
        Public SerialNumber As String
        Public Surname As String
        Public Name As String
        Public CommonName As String
        Public Country As String
    End Class

    Protected Friend Class WebSGDResponseSignGetDeviceCertificateQcStatements
        Public Compliance As Boolean
    End Class

    ''' <summary>
    ''' ValidTo and ValidFrom are kept as strings, exactly as the agent formats them; no date
    ''' parsing is done.
    ''' </summary>
    Protected Friend Class WebSGDResponseSignGetDeviceCertificateDetail
        Public ValidTo As String
        Public ValidFrom As String
        Public Subject As WebSGDResponseSignGetDeviceCertificateDetailSubject
        Public Issuer As WebSGDResponseSignGetDeviceCertificateDetailIssuer
        Public QcStatements As WebSGDResponseSignGetDeviceCertificateQcStatements

    End Class

    ''' <summary>
    ''' Certificates is Nothing when the device entry has no certificates key.
    ''' </summary>
    Protected Friend Class WebSGDResponseSignGetDeviceDetail
        Public Name As String
        Public Serial As String
        Public Remote As Boolean
        Public ServiceId As String
        Public Certificates As List(Of WebSGDResponseSignGetDeviceCertificateDetail)
    End Class

    Protected Friend Class WebSGDResponseSignGetDevices : Inherits WebSGDResponseBase
        Public ret As List(Of WebSGDResponseSignGetDeviceDetail)
    End Class

    ''' <summary>
    ''' ret is plain text, with no Base64 decoding.
    ''' </summary>
    Protected Friend Class WebSGDResponseOcaView : Inherits WebSGDResponseBase
        Public ret As String

    End Class
#End Region


#Region "Parser classes"

    ''' <summary>
    ''' Each simple parser has this shape: one JsonConvert call, and on failure a new Exception
    ''' whose text is the fixed Italian prefix, " - " and the original message. The original is not
    ''' kept as InnerException, so its type and stack are lost. The input "null" returns Nothing
    ''' instead of throwing.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponse(ByVal message As String) As WebSGDResponse
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponse)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseShell(ByVal message As String) As WebSGDResponseShell
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseShell)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseReadReg(ByVal message As String) As WebSGDResponseReadReg
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseReadReg)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseWriteReg(ByVal message As String) As WebSGDResponseWriteReg
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseWriteReg)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' No decoding is done here; it happens when WebSGDResponseDialog.ret is read.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseDialog(ByVal message As String) As WebSGDResponseDialog
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseDialog)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseFolder(ByVal message As String) As WebSGDResponseFolder
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseFolder)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseGetFiles(ByVal message As String) As WebSGDResponseGetFiles
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseGetFiles)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseFileInfo(ByVal message As String) As WebSGDResponseFileInfo
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseFileInfo)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseC2SStart(ByVal message As String) As WebSGDResponseC2SStart
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseC2SStart)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The block buffer stays in its received form, because ResponseC2SCopyBlock does not decode
    ''' it.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseC2SCopy(ByVal message As String) As WebSGDResponseC2SCopy
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseC2SCopy)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponsePrinterList(ByVal message As String) As WebSGDResponsePrinterList
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponsePrinterList)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseGetHostName(ByVal message As String) As WebSGDResponseGetHostName
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseGetHostName)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseGetUrl(ByVal message As String) As WebSGDResponseGetUrl
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseGetUrl)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseGetMedia(ByVal message As String) As WebSGDResponseGetMedia
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseGetMedia)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ret must be a JSON array of objects with printer and default keys; any other shape fails and
    ''' is wrapped.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseEnumPrinters(ByVal message As String) As WebSGDResponseEnumPrinters
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseEnumPrinters)(message)
        Catch ex As Exception
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Handles replies whose ret is an object, null, or a string holding JSON. An object ret is
    ''' bound in one pass. Otherwise the header is copied by hand, and ret is either blanked or
    ''' parsed from the string.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponsePrintGetInfo(ByVal message As String) As WebSGDResponsePrintGetInfo
        Dim jo As Newtonsoft.Json.Linq.JObject         'Consente le modifiche dalla classe di risposta
        Dim resp As WebSGDResponsePrintGetInfo
        Try
            ' The raw reply is logged before parsing, so the debug log also shows messages that
            ' fail.
            MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponsePrintGetInfo: " & message)
            ' JObject.Parse throws on malformed text. A reply without a ret key makes
            ' jo.Item("ret") Nothing, so reading its Type throws; both cases end in the Catch
            ' below.
            jo = JObject.Parse(message)
            'gestione della situazione attuale
            'casi di ritorno di una risposta

            ' caso di una stamnapte installata in stato offline (JOB-36485)
            ' il messaggio ret null non consente al parser di completare
            ' Caso 1 di messaggio ret nullo
            'versione ret 200;"action": "websgd","handle" : "1220941677x0","ret" : null,"reqID": "FO1220941677x3","status" : 1} 
            ' versione risposta 300 status = 0
            'JOB-36485
            ' se ret è JSONObject allora lo deserializzo normalmente
            If jo.Item("ret").Type = JTokenType.Object Then
                MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponsePrintGetInfo: deserializzo message")
                ' An object-valued ret lets the whole message bind in one pass.
                resp = JsonConvert.DeserializeObject(Of WebSGDResponsePrintGetInfo)(message)
            Else
                ' se ret NON è JsonObject devo gestire diversamente la deserializzazione
                resp = New WebSGDResponsePrintGetInfo
                ' Header fields are read by exact key, including "reqID", because this path does
                ' not go through the case-insensitive binder.
                resp.action = jo.Value(Of String)("action")
                resp.handle = jo.Value(Of String)("handle")
                resp.reqid = jo.Value(Of String)("reqID")
                resp.status = jo.Value(Of Integer)("status")
                ' ret is created first so that either branch below can fill it and it is never
                ' Nothing.
                resp.ret = New ResponsePrinterDetail
                ' il valore da ritornare non è null , è JSON.Undefined
                If (String.IsNullOrEmpty(jo.Value(Of String)("ret"))) Then
                    ' A null ret gives Nothing from Value(Of String), and an empty string ret also
                    ' lands here. name, driver and port become "", so callers can read them
                    ' without null checks.
                    resp.ret.name = ""
                    resp.ret.driver = ""
                    resp.ret.port = ""
                    ' status is set to 1 regardless of what the reply said, so a null ret with
                    ' status 0 comes back as a success with an empty printer.
                    resp.status = 1
                    MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponsePrintGetInfo: ret nullo")
                Else
                    MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponsePrintGetInfo: deserializzo ret")
                    ' Here ret is a string whose content is parsed again as JSON, for example
                    ' "{\"name\":\"P1\"}". A numeric ret such as 5 reaches this call as "5" and
                    ' fails there, ending in the Catch.
                    resp.ret = JsonConvert.DeserializeObject(Of ResponsePrinterDetail)(jo.Value(Of String)("ret"))
                End If
            End If
            Return resp
        Catch ex As Exception
            ' This text has no " - " separator, unlike the other parsers, so the caught message
            ' follows the prefix after a single space.
            Throw New System.Exception("Impossibile eseguire il parsing della risposta " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The message is bound only when status is 1, and then the full text is deserialized again;
    ''' the JObject passed to the lambda is not used.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseGetDevMode(ByVal message As String) As WebSGDResponseGetDevMode
        Return InternalDeserializeDevMode(message, Function(jo) JsonConvert.DeserializeObject(Of WebSGDResponseGetDevMode)(message))
    End Function

    ''' <summary>
    ''' Returns True on status 1, and any other status raises ApplicationException, so False is
    ''' never returned.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseChangeDevModeDefaultSettings(ByVal message As String) As Boolean
        Return InternalDeserializeDevMode(message, Function(jo) True)
    End Function

    ''' <summary>
    ''' Runs the status check shared by both dev-mode parsers and calls onSuccess only when status
    ''' is 1. It has no Try block, so a JObject.Parse error propagates as Newtonsoft's own
    ''' exception, and a failed status surfaces as ApplicationException instead of the wrapped
    ''' Exception used elsewhere.
    ''' </summary>
    Private Shared Function InternalDeserializeDevMode(Of T)(ByVal message As String, ByVal onSuccess As Func(Of JObject, T)) As T
        ' Null or empty input is rejected before any parsing.
        If String.IsNullOrEmpty(message) Then Throw New ArgumentNullException("message")

        Dim jo As JObject = JObject.Parse(message)
        ' A reply with no status key yields 0, which takes the error branch.
        Dim retStatus As Integer = jo.Value(Of Integer)("status")

        If retStatus = 1 Then
            Return onSuccess(jo)
        Else
            ' la risposta ha un errore... tento di capire qual è
            Dim msg As String = Nothing
            ' The failure text is read from the "message" key inside ret, and only when
            ' ret is a JSON object. A null or missing ret leaves msg empty and gives the fixed
            ' text below. A missing ret key makes jo("ret") Nothing, and reading Type then throws
            ' a NullReferenceException in place of the ApplicationException.
            If (jo("ret").Type = JTokenType.Object) Then
                ' Value(Of String) returns Nothing when ret has no message key, and that falls
                ' through to the fixed text below.
                msg = jo("ret").Value(Of String)("message")
            End If

            If String.IsNullOrEmpty(msg) Then
                msg = "error with empty message received"
            End If

            Throw New ApplicationException(msg)
        End If

    End Function

    ''' <summary>
    ''' Follows the same tolerant pattern as DeserializeResponsePrintGetInfo. Unlike that parser, it
    ''' keeps status as received when ret is null and does not log the raw message first.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseSpecialFolder(ByVal message As String) As WebSGDResponseSpecialFolder
        Dim jo As Newtonsoft.Json.Linq.JObject 'Consente le modifiche dalla classe di risposta
        Dim resp As WebSGDResponseSpecialFolder
        Try
            ' A missing ret key makes jo.Item("ret") Nothing, and reading its Type then throws
            ' into the Catch.
            jo = JObject.Parse(message)
            'gestione della situazione attuale
            'casi di ritorno di una risposta

            ' caso di una stamnapte installata in stato offline (JOB-36485)
            ' il messaggio ret null non consente al parser di completare
            ' Caso 1 di messaggio ret nullo
            'versione ret 200;"action": "websgd","handle" : "1220941677x0","ret" : null,"reqID": "FO1220941677x3","status" : 1} 
            ' versione risposta 300 status = 0
            'JOB-36485
            ' se ret è JSONObject allora lo deserializzo normalmente
            If jo.Item("ret").Type = JTokenType.Object Then
                MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponseSpecialFolder: deserializzo message")
                ' An object ret binds directly into WebSGDResponseSpecialFolderDetail by field
                ' name.
                resp = JsonConvert.DeserializeObject(Of WebSGDResponseSpecialFolder)(message)
            Else
                ' se ret NON è JsonObject devo gestire diversamente la deserializzazione
                resp = New WebSGDResponseSpecialFolder
                ' The header is copied by exact key, including "reqID", because the binder is not
                ' used on this path.
                resp.action = jo.Value(Of String)("action")
                resp.handle = jo.Value(Of String)("handle")
                resp.reqid = jo.Value(Of String)("reqID")
                resp.status = jo.Value(Of Integer)("status")
                resp.ret = New WebSGDResponseSpecialFolderDetail
                ' il valore da ritornare non è null , è JSON.Undefined
                If (String.IsNullOrEmpty(jo.Value(Of String)("ret"))) Then
                    ' A null or empty ret sets all five folder fields to "", so none is left
                    ' Nothing.
                    resp.ret.home = ""
                    resp.ret.desktop = ""
                    resp.ret.documents = ""
                    resp.ret.temp = ""
                    resp.ret.workDir = ""
                    MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponseSpecialFolder: ret nullo")
                Else
                    MOD_LOG.LogDebug(NameOf(CLSFW_JSONPARSER), "DeserializeResponseSpecialFolder: deserializzo ret")
                    ' A string ret is parsed again as JSON, and the folder values are taken
                    ' exactly as they appear inside it.
                    resp.ret = JsonConvert.DeserializeObject(Of WebSGDResponseSpecialFolderDetail)(jo.Value(Of String)("ret"))
                End If
            End If
            Return resp
        Catch ex As Exception
            ' Every failure, including a missing ret key, is reported through this wrapped
            ' Exception.
            Throw New System.Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    Protected Friend Shared Function DeserializeResponseSignGetVersion(ByVal message As String) As WebSGDResponseSignGetVersion
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseSignGetVersion)(message)
        Catch ex As Exception
            Throw New Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Binds ret as an object with value and msg; a ret that is a string or a number fails here and
    ''' is wrapped.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseSignError(ByVal message As String) As WebSGDResponseSignError
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseSignError)(message)
        Catch ex As Exception
            Throw New Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ret must be an array of devices, and each device may hold a Certificates array with nested
    ''' Subject, Issuer and QcStatements objects.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseSignGetDevices(ByVal message As String) As WebSGDResponseSignGetDevices
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseSignGetDevices)(message)
        Catch ex As Exception
            Throw New Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ret is bound as plain text, and no Base64 decoding is applied.
    ''' </summary>
    Protected Friend Shared Function DeserializeResponseOcaView(ByVal message As String) As WebSGDResponseOcaView
        Try
            Return JsonConvert.DeserializeObject(Of WebSGDResponseOcaView)(message)
        Catch ex As Exception
            Throw New Exception("Impossibile eseguire il parsing della risposta - " & ex.Message)
        End Try
    End Function

#End Region

End Class
