' Wraps a SOAP report-retrieval service client. Properties hold the endpoint, credentials, timeout
' and output folder. ListaReport asks the service for report codes matching a status filter and
' binds them as text into a CLSFW_ListaRapporti. OttieniReport downloads one report in a chosen
' format and writes its bytes to disk. Each call builds a fresh proxy from the current property
' values and disposes it in Finally, so the properties must be set before calling.
Imports System.IO
Imports System.Net
Imports Microsoft.Web.Services3
Imports BradeFen.it.lince.wscorp.RetrieveReportWS


''' <summary>
''' With ClassInterfaceType.None, COM clients reach this class only through the
''' DrameliaRetrieveReportWS__ interface.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class DrameliaRetrieveReportWS
    Implements DrameliaRetrieveReportWS__

    Private mUsername As String
    Private mPassword As String

    Private mAddress As String
    Private mTimeout As Integer
    Private mFilePath As String
    ''' <summary>
    ''' Each call replaces this with a new proxy and disposes it before returning, so it holds only
    ''' the most recent one.
    ''' </summary>
    Private mReportWS As it.lince.wscorp.RetrieveReportWS.RetrieveReportWS


    Public Property Address() As String Implements DrameliaRetrieveReportWS__.Address
        Get
            Return mAddress
        End Get
        Set(ByVal Value As String)
            mAddress = Value
        End Set
    End Property

    Public Property Password() As String Implements DrameliaRetrieveReportWS__.Password
        Get
            Return mPassword
        End Get
        Set(ByVal Value As String)
            mPassword = Value
        End Set
    End Property

    Public Property Timeout() As Integer Implements DrameliaRetrieveReportWS__.Timeout
        Get
            Return mTimeout
        End Get
        Set(ByVal Value As Integer)
            ' The value is taken in seconds and stored in milliseconds, the unit the proxy's
            ' Timeout uses; for example, 30 is stored as 30000, and the getter returns that stored
            ' value.
            mTimeout = Value * 1000
        End Set
    End Property

    Public Property FilePath() As String Implements DrameliaRetrieveReportWS__.FilePath
        Get
            Return mFilePath
        End Get
        Set(ByVal Value As String)
            mFilePath = Value
        End Set
    End Property

    Public Property Username() As String Implements DrameliaRetrieveReportWS__.Username
        Get
            Return mUsername
        End Get
        Set(ByVal Value As String)
            mUsername = Value
        End Set
    End Property

    Function ListaReport(ByVal StatoReport As Integer) As CLSFW_ListaRapporti Implements DrameliaRetrieveReportWS__.ListaReport
        Dim oListaRapporti As New CLSFW_ListaRapporti
        Dim col() As String
        Dim List() As Long

        ' Proxy settings come from the public properties, with MTOM turned off for this query.
        mReportWS = New it.lince.wscorp.RetrieveReportWS.RetrieveReportWS
        mReportWS.RequireMtom = False
        mReportWS.Url = Address
        mReportWS.Credentials = New NetworkCredential(Username, Password)
        mReportWS.Timeout = Timeout

        Dim queryRequestParameters As New it.lince.wscorp.RetrieveReportWS.queryRequestParameters
        queryRequestParameters.dataBaseQueryFilter = StatoReport
        Dim queryRequestDb As New it.lince.wscorp.RetrieveReportWS.queryRequestDb
        queryRequestDb.queryDbParams = queryRequestParameters

        Try
            List = mReportWS.queryRequestDb(queryRequestDb)
            ' Bind takes strings, so each Long code becomes its decimal text; for example, 12345
            ' becomes "12345".
            col = Array.ConvertAll(List, AddressOf ConvertToStringExt)
            oListaRapporti.Bind(col)
            Return oListaRapporti
        Catch ex As Exception
            ' Any failure, such as a network, credential or timeout error, yields Nothing instead
            ' of an exception, so callers must test for Nothing.
            Return Nothing
        Finally
            ' Runs on both the success and the error path, after the Return value has been chosen.
            mReportWS.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' The Long is implicitly turned into text for TryParse; if the value is outside the Integer
    ''' range, parsing fails and 0 is returned.
    ''' </summary>
    Function ConvertToInteger(ByVal input As Long) As Integer
        Dim output As Integer = 0

        Integer.TryParse(input, output)
        Return output
    End Function

    ''' <summary>
    ''' The round trip through text ends in CInt, which throws OverflowException for values outside
    ''' the Integer range.
    ''' </summary>
    Function ConvertToString(ByVal input As Long) As Integer

        Dim output As String = ""

        output = input.ToString
        Return CInt(output)
    End Function
    'E110UO
    Function OttieniReport(ByVal CodiceReport As String, ByVal DocumentoFormato As Integer) As Boolean Implements DrameliaRetrieveReportWS__.OttieniReport
        'CodiceReport               Codice report da scaricare                                            Parametro Long
        'DocumentoFormato       Formato del report da ottenere                                     Parametro Integer


        Dim lNomeFile As String                                                                             'File che viene generato sul FileSistem

        mReportWS = New BradeFen.it.lince.wscorp.RetrieveReportWS.RetrieveReportWS()
        ' Format 2 (text) is requested without MTOM; every other format enables MTOM for the
        ' binary response.
        If DocumentoFormato = 2 Then 'formato TXT
            mReportWS.RequireMtom = False
        Else
            mReportWS.RequireMtom = True
        End If

        mReportWS.Url = mAddress

        mReportWS.Credentials = New NetworkCredential(mUsername, mPassword)
        mReportWS.Timeout = mTimeout
        ' This call uses SOAP 1.2, while ListaReport keeps the proxy's default protocol.
        mReportWS.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12

        Dim RR As New BradeFen.it.lince.wscorp.RetrieveReportWS.retrieveReport                 'Chiamata al WS 
        Dim RR_Param As New BradeFen.it.lince.wscorp.RetrieveReportWS.retrieveReportParameter  'Parametri da passare

        ' This parse sits outside the Try, so a non-numeric code raises an exception to the caller
        ' instead of returning False.
        RR_Param.reportCode = Long.Parse(CodiceReport)                                                              'Codice Report
        ' Maps the format code to a file extension: 0 pdf, 1 xml, 2 txt, 3 zip, 4 xls.
        Select Case DocumentoFormato
            Case 0
                lNomeFile = ".pdf"
            Case 1
                lNomeFile = ".xml"
            Case 4
                lNomeFile = ".xls"
            Case 2
                lNomeFile = ".txt"
            Case 3
                lNomeFile = ".zip"
        End Select
        RR_Param.documentFormat = DocumentoFormato                                      'Documento formato
        RR_Param.documentType = BradeFen.it.lince.wscorp.RetrieveReportWS.documentType.REPORT                    'Documento tipo REPORT(statico)
        RR.retrieveReportParameter = RR_Param

        Try
            Dim RR_Result As New it.lince.wscorp.RetrieveReportWS.retrieveReportResponse  'Inizializzo il resultSet

            RR_Result = mReportWS.retrieveReport(RR)                                        'Esegui l'interrogazione al WS

            ' When the service returns no report, no file is written and the method returns False.
            If Not RR_Result.report Is Nothing Then                                  'Se il risultato del WS non è vuoto


                'salvo file su Disco
                Dim FileName As String = CodiceReport.ToString & lNomeFile

                Dim documento() As Byte = RR_Result.report.document
                ' FileMode.Create overwrites any existing file with the same name.
                Using flusso As New FileStream(mFilePath & FileName, FileMode.Create)
                    flusso.Write(documento, 0, documento.Length)

                    flusso.Close()
                End Using
                Return True
            End If
            Return False                                                    'Report non ottenuto

        Catch ex As Exception
            ' Service errors and disk write errors alike are reported only as False.
            Return False
        Finally
            mReportWS.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Used by ListaReport as the Array.ConvertAll converter.
    ''' </summary>
    Private Function ConvertToStringExt(ByVal input As Long) As String

        Dim output As String = ""
        output = input.ToString
        Return output
    End Function

End Class
