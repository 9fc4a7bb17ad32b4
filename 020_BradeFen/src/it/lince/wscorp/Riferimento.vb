Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace it.lince.wscorp
    
    ''' <summary>
    ''' A handler with this signature receives the outcome of an asynchronous buyReport call; it
    ''' should check e.Error and e.Cancelled before reading e.Result, which throws in either case.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub buyReportCompletedEventHandler(ByVal sender As Object, ByVal e As buyReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class buyReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Return values of the completed call as handed to the constructor; only element 0 is ever
        ''' read, by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these args; exception, cancelled and
        ''' userState go to the base class, where Error, Cancelled and UserState expose them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the caller's array, not a copy, so later changes to that array
            ' are visible through Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As buyReportResponse
            Get
                ' RaiseExceptionIfNecessary checks Error first and throws a
                ' TargetInvocationException wrapping it, then throws InvalidOperationException if
                ' the call was cancelled; for example, a call that ended with a WebException makes
                ' Result throw with that WebException as InnerException.
                Me.RaiseExceptionIfNecessary
                ' CType returns Nothing when element 0 is Nothing and throws InvalidCastException
                ' when it holds any other type; a null or empty results array fails here too, with
                ' NullReferenceException or IndexOutOfRangeException.
                Return CType(Me.results(0),buyReportResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub professionalAccountCompletedEventHandler(ByVal sender As Object, ByVal e As professionalAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class professionalAccountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same one-slot contract as the buyReport args: element 0 must hold a
        ''' professionalAccountResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is passed through untouched, so a handler can use it to tell apart several
        ''' outstanding calls started with different state objects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As professionalAccountResponse
            Get
                ' Because a stored error is checked before cancellation, a call that both failed
                ' and was cancelled surfaces here as TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),professionalAccountResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub retrieveCompanyProductsCompletedEventHandler(ByVal sender As Object, ByVal e As retrieveCompanyProductsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrieveCompanyProductsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The constructor never validates results, so a bad array shows up only when Result is
        ''' read, not when the args are created.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is copied out of the array at this point; the cast into
            ' retrieveCompanyProductsResponse waits until Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As retrieveCompanyProductsResponse
            Get
                ' A handler that only logs failures should read e.Error instead of this property,
                ' since reading Result while Error is set always throws.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),retrieveCompanyProductsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrievePersonProductsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a retrievePersonProductsResponse; the array's other
        ''' elements, if any, are ignored.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires the base constructor call to be the first statement, so the
            ' error and cancel state is recorded before results is stored.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As retrievePersonProductsResponse
            Get
                ' On a successful, uncancelled call this check does nothing and the cast below
                ' runs.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),retrievePersonProductsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a searchCompanyResponse, whose searchResult holds the actual
        ''' search results.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As searchCompanyResponse
            Get
                ' A cancelled search makes this throw InvalidOperationException instead of
                ' returning Nothing, so a handler that allows cancellation must test e.Cancelled
                ' first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),searchCompanyResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchPersonCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be a searchPersonResponse; the layout matches the other
        ''' completion args in this file.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As searchPersonResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast only converts the reference; a response that arrived with an empty body
                ' still yields an object whose properties are Nothing.
                Return CType(Me.results(0),searchPersonResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchCompanyResponse
        
        ''' <summary>
        ''' Sole element of the response. Form Unqualified writes the child element without a
        ''' namespace even though the type sits in the schema namespace, and with no IsNullable
        ''' setting a Nothing value omits the searchResult element entirely instead of writing a nil
        ''' marker.
        ''' </summary>
        Private searchResultField As searchResults
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property searchResult() As searchResults
            Get
                Return Me.searchResultField
            End Get
            Set
                Me.searchResultField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchCompanyParameters
        
        ''' <summary>
        ''' Nullable(Of Long) lets "no company code" differ from 0; with IsNullable:=True a missing
        ''' value is written as a companyCode element marked xsi:nil="true", while 1234 is written
        ''' as the text 1234.
        ''' </summary>
        Private companyCodeField As System.Nullable(Of Long)
        
        ''' <summary>
        ''' String fields with IsNullable:=True act the same way: Nothing becomes a nil-marked
        ''' element rather than a missing one, so the element name always appears in the request.
        ''' </summary>
        Private registrationProvinceField As String
        
        ''' <summary>
        ''' An Integer caps the registration number at 2,147,483,647; a larger number cannot be
        ''' assigned to this property.
        ''' </summary>
        Private registrationNumberField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' Kept as a String, so a code with leading zeros such as 01234567890 keeps all eleven
        ''' characters, where a numeric type would drop the leading 0.
        ''' </summary>
        Private vatNumberField As String
        
        Private fiscalCodeField As String
        
        Private companyNameField As String
        
        Private cityField As String
        
        Private provinceField As String
        
        ''' <summary>
        ''' Three states: Nothing sends a nil element, while True and False send the texts true and
        ''' false.
        ''' </summary>
        Private removeExpiredField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' Like the other String fields here, stored exactly as given; no length or format check
        ''' happens before serialization.
        ''' </summary>
        Private referenceField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property companyCode() As System.Nullable(Of Long)
            Get
                Return Me.companyCodeField
            End Get
            Set
                ' The setters store values without checking them, so a malformed code or an
                ' unknown province reaches the request unchanged.
                Me.companyCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property registrationProvince() As String
            Get
                Return Me.registrationProvinceField
            End Get
            Set
                Me.registrationProvinceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property registrationNumber() As System.Nullable(Of Integer)
            Get
                Return Me.registrationNumberField
            End Get
            Set
                Me.registrationNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property vatNumber() As String
            Get
                Return Me.vatNumberField
            End Get
            Set
                Me.vatNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property fiscalCode() As String
            Get
                Return Me.fiscalCodeField
            End Get
            Set
                Me.fiscalCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property province() As String
            Get
                Return Me.provinceField
            End Get
            Set
                Me.provinceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property removeExpired() As System.Nullable(Of Boolean)
            Get
                Return Me.removeExpiredField
            End Get
            Set
                Me.removeExpiredField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reference() As String
            Get
                Return Me.referenceField
            End Get
            Set
                Me.referenceField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchCompany
        
        ''' <summary>
        ''' The request wrapper. params has no IsNullable setting, so Nothing here means no params
        ''' element is sent at all, whereas Nothing in a field inside searchCompanyParameters still
        ''' sends a nil element.
        ''' </summary>
        Private paramsField As searchCompanyParameters
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property params() As searchCompanyParameters
            Get
                Return Me.paramsField
            End Get
            Set
                Me.paramsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrievePersonProductsResponse
        
        ''' <summary>
        ''' When the reply lacks a personProducts element, deserialization leaves this Nothing, so
        ''' callers must test it before use.
        ''' </summary>
        Private personProductsField As PersonProductListResult
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property personProducts() As PersonProductListResult
            Get
                Return Me.personProductsField
            End Get
            Set
                Me.personProductsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrievePersonProducts
        
        ''' <summary>
        ''' The request's only content is the person, sent as an unqualified person child element.
        ''' </summary>
        Private personField As person
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property person() As person
            Get
                Return Me.personField
            End Get
            Set
                Me.personField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrieveCompanyProductsResponse
        
        ''' <summary>
        ''' The element name productListResult comes from the property name, not from the type name
        ''' CompanyProductListResult, because XmlElement sets no ElementName.
        ''' </summary>
        Private productListResultField As CompanyProductListResult
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property productListResult() As CompanyProductListResult
            Get
                Return Me.productListResultField
            End Get
            Set
                Me.productListResultField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class retrieveCompanyProducts
        
        ''' <summary>
        ''' The request's only content is the company, sent as an unqualified company child element.
        ''' </summary>
        Private companyField As company
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property company() As company
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class professionalAccountResponse
        
        ''' <summary>
        ''' Nothing after deserialization when the reply has no account element.
        ''' </summary>
        Private accountField As account
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property account() As account
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class professionalAccount
        
        ''' <summary>
        ''' The professionalAccount request combines a product, a company and the optional compact
        ''' flag; product and company have no IsNullable setting, so Nothing leaves their element
        ''' out.
        ''' </summary>
        Private productField As product
        
        Private companyField As company
        
        ''' <summary>
        ''' compact is a plain Boolean with no Nothing state; whether it is sent at all is decided
        ''' by compactSpecified.
        ''' </summary>
        Private compactField As Boolean
        
        ''' <summary>
        ''' Under the XmlSerializer Specified convention this flag governs compact: when False the
        ''' compact element is left out even if compact is True, and on reading it becomes True only
        ''' when the element was present. Example: compact = True with compactSpecified = False
        ''' sends no compact element.
        ''' </summary>
        Private compactFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property product() As product
            Get
                Return Me.productField
            End Get
            Set
                Me.productField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property company() As company
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property compact() As Boolean
            Get
                Return Me.compactField
            End Get
            Set
                Me.compactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property compactSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag itself out of the XML; it only steers whether compact
                ' is written.
                Return Me.compactFieldSpecified
            End Get
            Set
                ' Setting compact alone does not send it; callers must also set this to True.
                Me.compactFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class buyReportResponse
        
        ''' <summary>
        ''' Nothing after deserialization when the reply has no buyResult element.
        ''' </summary>
        Private buyResultField As buyResult
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property buyResult() As buyResult
            Get
                Return Me.buyResultField
            End Get
            Set
                Me.buyResultField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class professionalProduct
        
        ''' <summary>
        ''' IsNullable:=True means a Nothing trend is written as a nil-marked element, so the trend
        ''' element is always present in a serialized professionalProduct.
        ''' </summary>
        Private trendField As trend
        
        ''' <summary>
        ''' Same nil handling as trend: a Nothing accountLapse still produces an accountLapse
        ''' element, marked nil.
        ''' </summary>
        Private accountLapseField As accountLapse
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property trend() As trend
            Get
                Return Me.trendField
            End Get
            Set
                Me.trendField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property accountLapse() As accountLapse
            Get
                Return Me.accountLapseField
            End Get
            Set
                Me.accountLapseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum accountType
        
        '''<remarks/>
        OPTICAL
        
        '''<remarks/>
        OPTICAL_SYNTHETIC
        
        '''<remarks/>
        FULL_SYNTHETIC
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum deliveryChannel
        
        '''<remarks/>
        WEB
        
        '''<remarks/>
        WEB_AND_MAIL
        
        '''<remarks/>
        MAIL
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum enquiryReason
        
        '''<remarks/>
        CREDIT_LINE_DEFINITION_FOR_A_NEW_CUSTOMER
        
        '''<remarks/>
        CREDIT_LINE_FOR_OLD_CUSTOMER
        
        '''<remarks/>
        PAYMENTS_DELAY
        
        '''<remarks/>
        SUPPLIER
        
        '''<remarks/>
        COMPETITOR
        
        '''<remarks/>
        DEPT_COLLECTION
        
        '''<remarks/>
        OTHER
        
        '''<remarks/>
        WEBSERVICE_REQUEST
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum errorType
        
        '''<remarks/>
        NO_ERROR
        
        '''<remarks/>
        GENERIC_ERROR
        
        '''<remarks/>
        OPERATION_NOT_PERMITTED
        
        '''<remarks/>
        USER_BLOCKED
        
        '''<remarks/>
        INSUFFICENT_CREDIT
        
        '''<remarks/>
        MISSING_COMPANY_OR_PERSON
        
        '''<remarks/>
        MISSING_MANDARTORY_SEARCH_PARAMETERS
        
        '''<remarks/>
        INVALID_FISCAL_CODE
        
        '''<remarks/>
        INVALID_REA
        
        '''<remarks/>
        INVALID_VAT_NUMBER
        
        '''<remarks/>
        INVALID_COMPANY_CODE
        
        '''<remarks/>
        INVALID_CITY_OR_PROVINCE
        
        '''<remarks/>
        TOO_MANY_SEARCH_RESULTS
        
        '''<remarks/>
        EXTERNAL_PROVIDER_ERROR
        
        '''<remarks/>
        COMPANY_NAME_TOO_LONG
        
        '''<remarks/>
        REQUEST_DUPLICATED
        
        '''<remarks/>
        PRODUCT_NOT_AVAILABLE
        
        '''<remarks/>
        MISSING_TREND_OR_ACCOUNTLAPSE
        
        '''<remarks/>
        NO_AVAILABLE_PRODUCTS
        
        '''<remarks/>
        INVALID_OPERATION_ON_THE_REQUEST
        
        '''<remarks/>
        REQUEST_NOT_UNDER_MONITORING
        
        '''<remarks/>
        REQUEST_NOT_YET_DELIVERED_OR_NONEXISTENT
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum fullSyntheticType
        
        '''<remarks/>
        SYNTHETIC
        
        '''<remarks/>
        FULL
        
        '''<remarks/>
        FULL_SYNTHETIC
        
        '''<remarks/>
        NOT_IV_DIRECTIVE
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute()>  _
    Public Enum language
        
        '''<remarks/>
        ITALIAN
        
        '''<remarks/>
        ENGLISH
        
        '''<remarks/>
        FRENCH
        
        '''<remarks/>
        GERMAN
    End Enum
End Namespace
