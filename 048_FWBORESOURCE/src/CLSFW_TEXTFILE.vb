' Missing own code of the product: the text file kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds, and the character set of the file (138's
' FileTXTAdapter).
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_TEXTFILE.ClassId, CLSFW_TEXTFILE.InterfaceId, CLSFW_TEXTFILE.EventsId)>
Public Class CLSFW_TEXTFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "1a4e7c02-5b93-4d61-8f2a-6c0d9e3b4f10"
    Public Const InterfaceId As String = "2b5f8d13-6ca4-4e72-904b-7d1e0f4c5021"
    Public Const EventsId As String = "3c609e24-7db5-4f83-a15c-8e2f105d6132"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.TEXT
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    Private pEncodingCharset As EncodingType = EncodingType.UTF8

    ''' <summary>The character set the file is written and read with.</summary>
    Public Property EncodingCharset() As EncodingType
        Get
            Return pEncodingCharset
        End Get
        Set(ByVal value As EncodingType)
            pEncodingCharset = value
        End Set
    End Property

    ''' <summary>
    ''' The character set of the file on this machine, from its byte order mark: UTF8 or UTF16 with
    ''' one, ANSI without (DefaultEncoding for a missing file).
    ''' </summary>
    Public Function CheckServerEncodingType() As EncodingType
        Try
            ResetStatus()
            CheckServerFile()
            If Not IO.File.Exists(CompleteFileName) Then Return EncodingType.DefaultEncoding
            Dim head(2) As Byte
            Dim count As Integer
            Using stream As IO.FileStream = IO.File.OpenRead(CompleteFileName)
                count = stream.Read(head, 0, 3)
            End Using
            If count >= 3 AndAlso head(0) = &HEF AndAlso head(1) = &HBB AndAlso head(2) = &HBF Then Return EncodingType.UTF8
            If count >= 2 AndAlso ((head(0) = &HFF AndAlso head(1) = &HFE) OrElse (head(0) = &HFE AndAlso head(1) = &HFF)) Then Return EncodingType.UTF16
            Return EncodingType.ANSI
        Catch ex As Exception
            FailOperation(ex)
            Return EncodingType.DefaultEncoding
        End Try
    End Function

    ''' <summary>The .NET encoding of a character set (ANSI: the machine's code page).</summary>
    Friend Shared Function GetEncoding(ByVal Charset As EncodingType) As Text.Encoding
        Select Case Charset
            Case EncodingType.UTF8
                Return New Text.UTF8Encoding(True)
            Case EncodingType.UTF16
                Return Text.Encoding.Unicode
            Case EncodingType.ANSI
                Return Text.Encoding.Default
            Case Else
                Return New Text.UTF8Encoding(False)
        End Select
    End Function

End Class
