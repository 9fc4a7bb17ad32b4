Option Strict Off
Option Explicit On

Imports System.Xml.Schema
Imports System.Xml.Serialization

' Hand-written part of the RetrieveReportService proxy (the generated code was incomplete): the
' report request and answer, the query enums and the handlers and event args of the async calls,
' with the members DrameliaRetrieveReportWS uses.
Namespace it.lince.wscorp.RetrieveReportWS

    Public Delegate Sub queryRequestDbCompletedEventHandler(ByVal sender As Object, ByVal e As queryRequestDbCompletedEventArgs)

    Public Delegate Sub queryRequestDbExtendedCompletedEventHandler(ByVal sender As Object, ByVal e As queryRequestDbExtendedCompletedEventArgs)

    Public Delegate Sub retrieveReportCompletedEventHandler(ByVal sender As Object, ByVal e As retrieveReportCompletedEventArgs)

    Public Class queryRequestDbCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Long()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Long())
            End Get
        End Property
    End Class

    Public Class queryRequestDbExtendedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As queryRequestDbExtendedResponse
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), queryRequestDbExtendedResponse)
            End Get
        End Property
    End Class

    Public Class retrieveReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As retrieveReportResponse
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), retrieveReportResponse)
            End Get
        End Property
    End Class

    ''' <summary>Which stored report requests queryRequestDb lists (the StatoReport the caller passes).</summary>
    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Enum dataBaseQueryFilter
        ALL
        DELIVERED
        NOT_DELIVERED
    End Enum

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Enum customDbCheck
        MONITORING
    End Enum

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Enum documentType
        REPORT
    End Enum

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class queryRequestDbExtended
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class queryRequestDbExtendedResponse
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class retrieveReport
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public retrieveReportParameter As retrieveReportParameter
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class retrieveReportParameter
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public reportCode As Long
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public documentFormat As Integer
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public documentType As documentType
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class retrieveReportResponse
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public report As retrieveReportResult
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>
    Public Class retrieveReportResult
        <XmlElement(Form:=XmlSchemaForm.Unqualified, DataType:="base64Binary")> Public document() As Byte
    End Class

End Namespace
