' Queries an anagUni registry service for records that match a tax code, a name or VAT numbers,
' and returns them as CLSFW_ANAGRAFICA entries inside a CLSFW_RET_PROCEDURA. Each FindAnag call
' runs initialize first. initialize builds a fresh anagUniService, sets process-wide TLS and
' certificate settings, and points the proxy at EndPointUrl. FindAnag then sets the token, fills
' the request, and maps either the reply or any exception into the result.
Imports System.Net.Security

<ComClass(CLSFW_ANAGUNI.ClassId, CLSFW_ANAGUNI.InterfaceId, CLSFW_ANAGUNI.EventsId)> _
Public Class CLSFW_ANAGUNI

    ''' <summary>
    ''' ComClass uses these fixed GUIDs to register the class, its interface and its events for COM
    ''' callers.
    ''' </summary>
    Public Const ClassId As String = "ad62d1f2-2c3c-40f0-b79b-ab4809ce7dda"
    Public Const InterfaceId As String = "5a520405-05d5-423b-9fc5-ba870babc295"
    Public Const EventsId As String = "74855d5a-f307-40ec-940b-e79ad40ac701"

    Private _endPointUrl As String
    Public Property EndPointUrl() As String
        Get
            Return _endPointUrl
        End Get
        Set(ByVal Value As String)
            _endPointUrl = Value
        End Set
    End Property

    Private _service As anagUniService

    ''' <summary>
    ''' Every FindAnag call runs this first, so each search uses a new proxy. The
    ''' ServicePointManager settings changed here apply to the whole process, not just this
    ''' instance.
    ''' </summary>
    Private Sub initialize()

        _service = New anagUniService

        'TLS
        System.Net.ServicePointManager.SecurityProtocol = _
            Net.SecurityProtocolType.Tls Or _
            Net.SecurityProtocolType.Tls11 Or _
            Net.SecurityProtocolType.Tls12

        ' cert validation callback
        System.Net.ServicePointManager.ServerCertificateValidationCallback = _
            New System.Net.Security.RemoteCertificateValidationCallback( _
                Function(obj, certificate, chain, errors) errors = SslPolicyErrors.None)

        ' EndPointUrl is read here, so it must be assigned before FindAnag runs. A later change
        ' takes effect on the next call.
        _service.Url = EndPointUrl
    End Sub

    ''' <summary>
    ''' Empty filters are left unset on the request. Paging defaults to page 1 with 50 rows. The
    ''' result carries either the records or IsError with a code or exception text.
    ''' </summary>
    Public Function FindAnag(ByVal token As String, _
                        Optional ByVal codiceFiscale As String = "", _
                        Optional ByVal denominazione As String = "", _
                        Optional ByVal partitaIva As String = "", _
                        Optional ByVal partitaIvaEstera As String = "", _
                        Optional ByVal pagina As Short = 1, _
                        Optional ByVal lunghezzaPag As Short = 50) As CLSFW_RET_PROCEDURA

        Dim objResult As anagUni.objAUfindAnagOut
        Dim objin As anagUni.objAUfindAnagIn

        Dim objReturn As New CLSFW_RET_PROCEDURA
        Dim objAnag As CLSFW_ANAGRAFICA

        Try
            Call initialize()

            _service.Token = token

            objin = New anagUni.objAUfindAnagIn

            With objin
                If Not String.IsNullOrEmpty(codiceFiscale) Then
                    .codice_fiscale = codiceFiscale
                End If

                If Not String.IsNullOrEmpty(denominazione) Then
                    .denominazione = denominazione
                End If

                If Not String.IsNullOrEmpty(partitaIva) Then
                    .partita_iva = partitaIva
                End If

                If Not String.IsNullOrEmpty(partitaIvaEstera) Then
                    .partita_iva_estera = partitaIvaEstera
                End If

                ' Paging values are sent as text, so the defaults become "50" and "1".
                .lunghezza_pag = lunghezzaPag.ToString()
                .pagina = pagina.ToString()
            End With

            objResult = _service.findAnag(objin)

            ' A codice of 0 marks success. Any other value is reported as an error with the
            ' service's own code and description.
            If objResult.codice = 0 Then
                objReturn.RetCodeField = objResult.codice
                objReturn.ErrCodField = "ok"

                'creo ret table
                For Each objData As anagUni.datifindAnagOut In objResult.dati
                    objAnag = New CLSFW_ANAGRAFICA
                    objAnag.CodiceFiscale = objData.codicefiscale
                    objAnag.CodiceFiscaleEs = objData.codicefiscale_es
                    objAnag.CognomeRagSoc = objData.cognomeragsoc
                    objAnag.Denominazione = objData.denominazione
                    ' The three ids are normalised: Nothing, empty or the literal text "None" all
                    ' become "". So an id_anagrafica of "None" gives an IdAnagrafica of "", while
                    ' "123" passes through unchanged.
                    objAnag.IdAnagrafica = If((objData.id_anagrafica IsNot Nothing AndAlso objData.id_anagrafica <> "None" AndAlso objData.id_anagrafica <> ""), objData.id_anagrafica, "")
                    objAnag.IdAzienda = If((objData.id_azienda IsNot Nothing AndAlso objData.id_azienda <> "None" AndAlso objData.id_azienda <> ""), objData.id_azienda, "")
                    objAnag.IdMaster = If((objData.id_master IsNot Nothing AndAlso objData.id_master <> "None" AndAlso objData.id_master <> ""), objData.id_master, "")
                    objAnag.Nome = objData.nome
                    objAnag.PartitaIva = objData.partitaiva
                    objAnag.PartitaIvaEs = objData.partitaiva_es

                    objReturn.AddAnagrafica(objAnag)
                Next
            Else
                objReturn.IsError = True
                objReturn.RetCodeField = objResult.codice
                objReturn.ExceptionData = objResult.descrizione
            End If

        Catch ex As Exception
            objReturn.IsError = True
            ' Any exception yields IsError, with the message and stack trace joined by "::".
            ' RetCodeField is left unset on this path.
            objReturn.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return objReturn
    End Function

End Class
