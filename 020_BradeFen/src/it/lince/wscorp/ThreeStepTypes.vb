Option Strict Off
Option Explicit On

Imports System.Xml.Schema
Imports System.Xml.Serialization

' Hand-written part of the ThreeStepService proxy (the generated code was incomplete): the search
' messages, the data types of people, companies, addresses, products and results, and the event
' handlers of the async calls, with the members that DrameliaWS and the CLSFW_* classes use. Types
' named only by the proxy, whose content nothing reads, carry no members.
Namespace it.lince.wscorp

    Public Delegate Sub retrievePersonProductsCompletedEventHandler(ByVal sender As Object, ByVal e As retrievePersonProductsCompletedEventArgs)

    Public Delegate Sub searchCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As searchCompanyCompletedEventArgs)

    Public Delegate Sub searchPersonCompletedEventHandler(ByVal sender As Object, ByVal e As searchPersonCompletedEventArgs)

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class searchPerson
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public arg0 As searchPersonParameters
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class searchPersonParameters
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public name As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public surname As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public birthday As System.Nullable(Of Date)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public cityOfResidence As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public provinceOfResidence As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public fiscalCode As String
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class searchPersonResponse
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public personSearchResult As personSearchResult
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class [error]
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public errorType As System.Nullable(Of errorType)
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class personSearchResult
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public [error] As [error]
        <XmlElement("persons", Form:=XmlSchemaForm.Unqualified)> Public persons() As person
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class searchResults
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public [error] As [error]
        <XmlElement("companies", Form:=XmlSchemaForm.Unqualified)> Public companies() As company
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class person
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public personCode As System.Nullable(Of Long)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public name As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public surname As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public fiscalCode As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public gender As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public birthday As System.Nullable(Of Date)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public hometown As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public cityOfResidence As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public provinceOfResidence As String
        <XmlElement("companies", Form:=XmlSchemaForm.Unqualified)> Public companies() As company
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class company
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public companyCode As System.Nullable(Of Long)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public name As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public fiscalCode As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public vatNumber As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public reaProvince As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public reaNumber As System.Nullable(Of Long)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public active As System.Nullable(Of Boolean)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public registrationDate As System.Nullable(Of Date)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public ceaseDate As System.Nullable(Of Date)
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public legalForm As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public istatCode As String
        <XmlElement("addresses", Form:=XmlSchemaForm.Unqualified)> Public addresses() As address
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class address
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public street As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public zipCode As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public town As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public hamlet As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public province As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public country As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public registeredOffice As System.Nullable(Of Boolean)
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class product
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public code As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public name As String
        <XmlElement("availableLanguages", Form:=XmlSchemaForm.Unqualified)> Public availableLanguages() As language
        <XmlElement("availableUrgencies", Form:=XmlSchemaForm.Unqualified)> Public availableUrgencies() As Integer
        <XmlElement("subProducts", Form:=XmlSchemaForm.Unqualified)> Public subProducts() As product
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class CompanyProductListResult
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public [error] As [error]
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public company As company
        <XmlElement("products", Form:=XmlSchemaForm.Unqualified)> Public products() As product
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class PersonProductListResult
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public [error] As [error]
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public person As person
        <XmlElement("products", Form:=XmlSchemaForm.Unqualified)> Public products() As product
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class buyResult
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public [error] As [error]
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public requestCode As System.Nullable(Of Long)
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class account
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class trend
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class accountLapse
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class result
    End Class

    <XmlType([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>
    Public Class signedObject
    End Class

End Namespace
