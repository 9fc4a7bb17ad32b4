' Missing own code of the product: the XML file kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds; opened for reading it is an XML reader
' of the file, opened for writing an XML writer (138's FileXMLAdapter).
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_XMLFILE.ClassId, CLSFW_XMLFILE.InterfaceId, CLSFW_XMLFILE.EventsId)>
Public Class CLSFW_XMLFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "70a4d268-b1f9-43c7-a590-c26354910576"
    Public Const InterfaceId As String = "81b5e379-c20a-44d8-b6a1-d37465a21687"
    Public Const EventsId As String = "92c6f48a-d31b-45e9-87b2-e48576b32798"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.XML
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    Private pEncodingCharset As EncodingType = EncodingType.UTF8
    Private pFormatting As System.Xml.Formatting = System.Xml.Formatting.Indented
    Private Reader As System.Xml.XmlTextReader
    Private Writer As System.Xml.XmlTextWriter

    ''' <summary>The character set the file is written with.</summary>
    Public Property EncodingCharset() As EncodingType
        Get
            Return pEncodingCharset
        End Get
        Set(ByVal value As EncodingType)
            pEncodingCharset = value
        End Set
    End Property

    Public Property Formatting() As System.Xml.Formatting
        Get
            Return pFormatting
        End Get
        Set(ByVal value As System.Xml.Formatting)
            pFormatting = value
            If Writer IsNot Nothing Then Writer.Formatting = value
        End Set
    End Property

    Public Overrides Sub OpenForRead()
        Close()
        MyBase.OpenForRead()
        If Status = EnumStatusType.OK Then
            Reader = New System.Xml.XmlTextReader(CompleteFileName) With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
        End If
    End Sub

    Public Overrides Sub OpenForWrite(ByVal CreateIfNotExists As Boolean, ByVal OverWrite As Boolean)
        Close()
        MyBase.OpenForWrite(CreateIfNotExists, OverWrite)
        If Status = EnumStatusType.OK Then
            Writer = New System.Xml.XmlTextWriter(CompleteFileName, CLSFW_TEXTFILE.GetEncoding(pEncodingCharset)) With {.Formatting = pFormatting}
        End If
    End Sub

    Public Overrides Sub Close()
        If Reader IsNot Nothing Then Reader.Close()
        Reader = Nothing
        If Writer IsNot Nothing Then Writer.Close()
        Writer = Nothing
        MyBase.Close()
    End Sub

    Private ReadOnly Property XmlReader() As System.Xml.XmlTextReader
        Get
            If Reader Is Nothing Then Throw New InvalidOperationException("CLSFW_XMLFILE: file non aperto in lettura")
            Return Reader
        End Get
    End Property

    Private ReadOnly Property XmlWriter() As System.Xml.XmlTextWriter
        Get
            If Writer Is Nothing Then Throw New InvalidOperationException("CLSFW_XMLFILE: file non aperto in scrittura")
            Return Writer
        End Get
    End Property

#Region "Reader"
    Public ReadOnly Property AttributeCount() As Integer
        Get
            Return XmlReader.AttributeCount
        End Get
    End Property

    Public ReadOnly Property Depth() As Integer
        Get
            Return XmlReader.Depth
        End Get
    End Property

    Public ReadOnly Property EOF() As Boolean
        Get
            Return XmlReader.EOF
        End Get
    End Property

    Public ReadOnly Property HasAttributes() As Boolean
        Get
            Return XmlReader.HasAttributes
        End Get
    End Property

    Public ReadOnly Property HasValue() As Boolean
        Get
            Return XmlReader.HasValue
        End Get
    End Property

    Public ReadOnly Property IsEmptyElement() As Boolean
        Get
            Return XmlReader.IsEmptyElement
        End Get
    End Property

    Public ReadOnly Property LineNumber() As Integer
        Get
            Return XmlReader.LineNumber
        End Get
    End Property

    Public ReadOnly Property LinePosition() As Integer
        Get
            Return XmlReader.LinePosition
        End Get
    End Property

    Public ReadOnly Property NodeName() As String
        Get
            Return XmlReader.Name
        End Get
    End Property

    Public ReadOnly Property NodeType() As System.Xml.XmlNodeType
        Get
            Return XmlReader.NodeType
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return XmlReader.Value
        End Get
    End Property

    ''' <summary>The value of the current element's attribute at Index.</summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As String
        Get
            Return XmlReader.GetAttribute(Index)
        End Get
    End Property

    Public ReadOnly Property ItemByName(ByVal Name As String) As String
        Get
            Return XmlReader.GetAttribute(Name)
        End Get
    End Property

    Public Function GetAttribute(ByVal Index As Integer) As String
        Return XmlReader.GetAttribute(Index)
    End Function

    Public Function GetAttributeByName(ByVal Name As String) As String
        Return XmlReader.GetAttribute(Name)
    End Function

    Public Function IsStartElement() As Boolean
        Return XmlReader.IsStartElement()
    End Function

    Public Function IsStartElementByName(ByVal Name As String) As Boolean
        Return XmlReader.IsStartElement(Name)
    End Function

    Public Sub ModeToAttributeByName(ByVal Name As String)
        XmlReader.MoveToAttribute(Name)
    End Sub

    Public Sub MoveToAttribute(ByVal Index As Integer)
        XmlReader.MoveToAttribute(Index)
    End Sub

    Public Function MoveToContent() As System.Xml.XmlNodeType
        Return XmlReader.MoveToContent()
    End Function

    Public Function MoveToElement() As Boolean
        Return XmlReader.MoveToElement()
    End Function

    Public Function MoveToFirstAttribute() As Boolean
        Return XmlReader.MoveToFirstAttribute()
    End Function

    Public Function MoveToNextAttribute() As Boolean
        Return XmlReader.MoveToNextAttribute()
    End Function

    Public Function Read() As Boolean
        Return XmlReader.Read()
    End Function

    Public Function ReadContentAsBoolean() As Boolean
        Return XmlReader.ReadContentAsBoolean()
    End Function

    Public Function ReadContentAsDateTime() As DateTime
        Return XmlReader.ReadContentAsDateTime()
    End Function

    Public Function ReadContentAsDecimal() As Decimal
        Return XmlReader.ReadContentAsDecimal()
    End Function

    Public Function ReadContentAsDouble() As Double
        Return XmlReader.ReadContentAsDouble()
    End Function

    Public Function ReadContentAsFloat() As Single
        Return XmlReader.ReadContentAsFloat()
    End Function

    Public Function ReadContentAsInt() As Integer
        Return XmlReader.ReadContentAsInt()
    End Function

    Public Function ReadContentAsLong() As Long
        Return XmlReader.ReadContentAsLong()
    End Function

    Public Function ReadContentAsObject() As Object
        Return XmlReader.ReadContentAsObject()
    End Function

    Public Function ReadContentAsString() As String
        Return XmlReader.ReadContentAsString()
    End Function

    Public Function ReadElementString(ByVal Name As String) As Object
        Return XmlReader.ReadElementString(Name)
    End Function

    Public Sub ReadStartElement(ByVal Name As String)
        XmlReader.ReadStartElement(Name)
    End Sub

    Public Sub ReadEndElement()
        XmlReader.ReadEndElement()
    End Sub
#End Region

#Region "Writer"
    Public ReadOnly Property WriteState() As System.Xml.WriteState
        Get
            Return If(Writer Is Nothing, System.Xml.WriteState.Closed, Writer.WriteState)
        End Get
    End Property

    Public Sub WriteStartDocument()
        XmlWriter.WriteStartDocument()
    End Sub

    Public Sub WriteEndDocument()
        XmlWriter.WriteEndDocument()
    End Sub

    Public Sub WriteComment(ByVal Text As String)
        XmlWriter.WriteComment(Text)
    End Sub

    Public Sub WriteStartElement(ByVal Name As String)
        XmlWriter.WriteStartElement(Name)
    End Sub

    Public Sub WriteEndElement()
        XmlWriter.WriteEndElement()
    End Sub

    Public Sub WriteElementString(ByVal Name As String, ByVal Text As String)
        XmlWriter.WriteElementString(Name, Text)
    End Sub

    Public Sub WriteAttributeString(ByVal LocalName As String, ByVal Value As String)
        XmlWriter.WriteAttributeString(LocalName, Value)
    End Sub

    Public Sub WriteWhitespace(ByVal Ws As String)
        XmlWriter.WriteWhitespace(Ws)
    End Sub

    Public Sub WriteCData(ByVal Text As String)
        XmlWriter.WriteCData(Text)
    End Sub

    Public Sub Flush()
        XmlWriter.Flush()
    End Sub
#End Region

    Protected Overrides Sub Dispose(ByVal disp As Boolean)
        If disp Then Close()
        MyBase.Dispose(disp)
    End Sub

End Class
