' Defines, for each remote operation under adminService, a completion delegate and a matching
' AsyncCompletedEventArgs subclass that carries the outcome of one asynchronous call to its
' handler. Code in the same assembly builds each args object from the raw results array, the
' error, the cancel flag and the caller's user state, then hands it to a handler of the paired
' delegate type. Reading Result first has the base class check the stored error and cancel flag,
' and only then casts the first element of the results array to that operation's response type.
' Nothing is cached, so every read repeats both the check and the cast.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    ''' <summary>
    ''' Handler signature for the completion of apiGet_company_users. The sender/e pair follows the
    ''' usual event pattern, so any method with the same two parameters can be attached with
    ''' AddHandler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_company_usersCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_company_usersCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one apiGet_company_users call. Error, Cancelled and UserState come
    ''' from the base class, and the payload sits in results. The debugger attribute makes stepping
    ''' pass over these members instead of stopping inside them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values for the call. Only index 0 is ever read, and on a failed or cancelled call
        ''' its content does not matter, because Result throws before touching it.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend keeps construction inside this assembly, so outside code can receive these
        ''' objects from a handler but cannot build one.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' MyBase.New has to be the first statement of a VB constructor. It stores exception,
            ' cancelled and userState where the inherited Error, Cancelled and UserState
            ' properties expose them.
            MyBase.New(exception, cancelled, userState)
            ' The array reference itself is kept, not a copy. A change made to that array after
            ' construction therefore shows through Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as ResponseGetApiServices, the same type used by apiGet_data_users,
        ''' apiGet_portal_companies, apiGet_portal_group_users, apiGet_portal_groups and
        ''' apiGet_portal_users. The other operations in this namespace use different result types.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or else
                ' an InvalidOperationException when Cancelled is True. In either case the results
                ' array is never read.
                Me.RaiseExceptionIfNecessary
                ' CType to a reference type behaves as follows: an element that is Nothing yields
                ' Nothing, an element of another type raises InvalidCastException, and an empty
                ' array raises IndexOutOfRangeException. Example: results = {r}, with r a
                ' ResponseGetApiServices, returns r itself.
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Invoked once apiGet_data_users completes. A single e carries both the payload and any error,
    ''' so there is no separate failure callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_data_usersCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_data_usersCompletedEventArgs)
    
    ''' <summary>
    ''' Has the same shape as the other args classes here. Only the operation it belongs to and the
    ''' cast target of Result tell them apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_data_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState comes back unchanged through UserState. This lets a caller that started
        ''' several apiGet_data_users calls tell their completions apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Handlers should test Error and Cancelled first, or wrap this getter in Try, because on a
        ''' failed call it throws rather than returning Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                ' Error is checked before Cancelled. An args object that carries both an error and
                ' the cancel flag therefore surfaces the error, wrapped.
                Me.RaiseExceptionIfNecessary
                ' Each read repeats the check and the cast, and reading twice returns the same
                ' object both times, not a fresh one.
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_id_procs_usable_as_start_page. A delegate type and its args
    ''' class must be changed together, because the delegate fixes which args type a handler gets.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_id_procs_usable_as_start_pageCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_id_procs_usable_as_start_pageCompletedEventArgs)
    
    ''' <summary>
    ''' Result here is ResponseApiServices, not ResponseGetApiServices. A handler that reads Result
    ''' through a variable of one type cannot be reused for the other unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_id_procs_usable_as_start_pageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This field is Private, so even a derived class reaches the payload only through Result
        ''' and its checks.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                ' Example: exception = ex (any Exception) makes this throw a
                ' TargetInvocationException whose InnerException is ex. With exception = Nothing
                ' and cancelled = False, the check passes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_item_info.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_item_infoCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_item_infoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_item_infoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The constructor does not validate results. A Nothing or empty array is accepted here and
        ''' only fails later, when Result is read after a successful call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' With results = {Nothing} on a successful call, the cast succeeds and Result
                ' returns Nothing, so handlers should test for it before dereferencing.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_portal_companies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_portal_companiesCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_portal_companiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_portal_companiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' exception and cancelled are stored exactly as given. Nothing here reconciles them, so an
        ''' args object can carry an error while Cancelled is also True.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                ' Any thread that reaches this getter goes through the same check. There is no
                ' separate unchecked path to the payload.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_portal_group_users.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_portal_group_usersCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_portal_group_usersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_portal_group_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' results, exception, cancelled and userState are independent inputs. Only exception and
        ''' cancelled decide whether Result can be read without throwing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                ' On a cancelled call this throws InvalidOperationException. Handlers that treat
                ' cancellation as a normal outcome should check Cancelled instead of relying on a
                ' Catch.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_portal_groups.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_portal_groupsCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_portal_groupsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_portal_groupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Constructed only from inside this assembly, so the array layout in which index 0 holds
        ''' the response is an internal agreement and not something callers supply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The payload is taken from index 0 only. Any further elements the array might
                ' hold are ignored by this class.
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_portal_users.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_portal_usersCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_portal_usersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_portal_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The constructor only stores references and cannot throw on its own inputs. Failures
        ''' surface later, in Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' An InvalidCastException here means index 0 held something other than a
                ' ResponseGetApiServices. The check above does not guard against that case.
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_user_info. VB relaxed delegate conversion lets one method
    ''' declared with e As AsyncCompletedEventArgs serve this and the other completion delegates
    ''' here, but that method can then only see Error, Cancelled and UserState without casting.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_user_infoCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_user_infoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_user_infoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome of one apiGet_user_info call for a single handler invocation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                ' The check must stay ahead of the cast. Without it, a failed call would reach
                ' results(0) and could raise an unrelated indexing or null error in place of the
                ' real one.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_user_info_for_company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_user_info_for_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_user_info_for_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_user_info_for_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState may be Nothing. It is passed through without inspection and has no effect on
        ''' Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns ResponseApiServices exactly as stored. There is no conversion beyond the
                ' reference cast.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_user_menu_items.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_user_menu_itemsCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_user_menu_itemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_user_menu_itemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' exception is expected to be Nothing on success. Any non-Nothing value makes every later
        ''' Result read throw.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading Result on an args object whose call succeeded but whose results array is
                ' Nothing raises NullReferenceException at this indexing.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_user_preferences.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_user_preferencesCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_user_preferencesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_user_preferencesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' A cancelled call may arrive with a results array that was never filled. Result refuses
        ''' to read it because cancelled is True.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast is a reference conversion, so the object handed out is the one placed
                ' in the array, with no copy made.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiGet_user_session_xml.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiGet_user_session_xmlCompletedEventHandler(ByVal sender As Object, ByVal e As apiGet_user_session_xmlCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_user_session_xmlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The four arguments go straight into storage, with the base class taking three of them
        ''' and the field taking results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Despite the operation's name, the payload is typed as ResponseApiServices like
                ' the neighbouring calls, not as a string or XML type.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiJoin_proc_to_company, which is paired with
    ''' apiUnjoin_proc_to_company further down.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub apiJoin_proc_to_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiJoin_proc_to_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiJoin_proc_to_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' As with every class here, MyBase.New runs first, so Error and Cancelled are already set
        ''' before results is assigned.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' For results = {resp}, this returns resp. For results = {} after a successful
                ' call, it raises IndexOutOfRangeException.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_anag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiModify_anagCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_anagCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_anagCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The caller's user state object travels untouched from the start of the call to this
        ''' handler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' An error on the call wins over any content in results. Result never returns a
                ' partial payload alongside an error.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiModify_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Construction does no work beyond storing values, so building one of these objects has no
        ''' side effects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Handlers that only need to know whether the modify succeeded can read Error
                ' without ever touching Result.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_company_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiModify_company_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_company_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Inputs are taken as they come, with no defaulting of a missing results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws before the cast whenever the call did not complete normally, as decided
                ' by the stored error and cancel flag.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_portal_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiModify_portal_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_portal_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Mirrors apiModify_company_groupCompletedEventArgs except for the operation it belongs
        ''' to.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The result type is the shared ResponseApiServices, so success details must be
                ' read from that object.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_user.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiModify_userCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_userCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' results is retained by reference for the lifetime of this args object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Repeated reads give the same object, since the getter only indexes and casts the
                ' stored array.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiModify_user_username.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub apiModify_user_usernameCompletedEventHandler(ByVal sender As Object, ByVal e As apiModify_user_usernameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiModify_user_usernameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Only this assembly can create the object, and the handler is its sole consumer.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns whatever reference sits at index 0, or throws if the call failed or was
                ' cancelled.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiPull_out_user_from_company_group, the counterpart of
    ''' apiPut_user_in_company_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiPull_out_user_from_company_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiPull_out_user_from_company_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiPull_out_user_from_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The constructor does not check that results matches this operation. That agreement rests
        ''' with the code creating the object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Error takes priority, then Cancelled, then the cast, and that order is fixed by
                ' the two statements in this getter.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiPull_out_user_from_portal_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiPull_out_user_from_portal_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiPull_out_user_from_portal_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiPull_out_user_from_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the raw outcome so that the handler, not the creator, decides whether to read it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' A failed call never yields a default object here. It always ends in an
                ' exception.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiPut_user_in_company_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiPut_user_in_company_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiPut_user_in_company_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiPut_user_in_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' exception, cancelled and userState go to the base class unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' As with every ResponseApiServices result here, Nothing is a possible return when
                ' index 0 holds Nothing.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiPut_user_in_portal_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiPut_user_in_portal_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiPut_user_in_portal_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiPut_user_in_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' This args type is distinct from the company-group variant, so each needs its own handler
        ''' signature.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The wrapped exception from the check keeps the original failure as its
                ' InnerException.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_acla_company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_acla_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_acla_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_acla_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Accepts any results array, including one longer than a single element.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads index 0 only after the base class confirms there is no error and no
                ' cancellation.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_acla_company_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_acla_company_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_acla_company_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_acla_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' State set here does not change afterwards, since this class exposes no setters.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast target must match what was placed in the array, or every read fails
                ' with InvalidCastException.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_acla_company_user.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_acla_company_userCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_acla_company_userCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_acla_company_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Construction order is fixed: the base constructor runs first, then the field assignment.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Handlers reading this on a cancelled call get InvalidOperationException, not
                ' Nothing.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_acla_portal_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_acla_portal_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_acla_portal_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_acla_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is carried along so a handler can recover context from the start of the call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Same guard-then-cast sequence as the other getters in this file.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_acla_portal_user.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_acla_portal_userCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_acla_portal_userCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_acla_portal_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' No copying takes place. The stored array and the caller's array are the same object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Example: cancelled = True with exception = Nothing throws
                ' InvalidOperationException, even when results holds a valid response.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_company_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_company_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_company_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Outcome storage for one apiRemove_company_group call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Result is the only place where the payload's type is asserted.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_portal_group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_portal_groupCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_portal_groupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same construction as apiRemove_company_groupCompletedEventArgs, kept as a separate type
        ''' for this operation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The getter throws on error or cancellation and otherwise casts index 0.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiRemove_user_from_company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiRemove_user_from_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiRemove_user_from_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiRemove_user_from_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The inputs are stored verbatim, and nothing is logged or transformed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' An error raised by the removal call reaches the handler only through this
                ' wrapping or through Error.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiSet_user_start_page, paired with apiUnset_user_start_page below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiSet_user_start_pageCompletedEventHandler(ByVal sender As Object, ByVal e As apiSet_user_start_pageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiSet_user_start_pageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Set and unset produce separate args types with identical layout, so a shared handler
        ''' must take the base AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the stored ResponseApiServices once the base checks pass.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiUnjoin_proc_to_company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub apiUnjoin_proc_to_companyCompletedEventHandler(ByVal sender As Object, ByVal e As apiUnjoin_proc_to_companyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiUnjoin_proc_to_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Holds the outcome of one unjoin call, matching the shape used for
        ''' apiJoin_proc_to_company.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 0 is the only element consulted, exactly as in the join variant.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for apiUnset_user_start_page.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub apiUnset_user_start_pageCompletedEventHandler(ByVal sender As Object, ByVal e As apiUnset_user_start_pageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiUnset_user_start_pageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' No defaults are applied, so a Nothing results array stays Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws before indexing when the call failed, so the null-array case only matters
                ' on success.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for authLogin.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub authLoginCompletedEventHandler(ByVal sender As Object, ByVal e As authLoginCompletedEventArgs)
    
    ''' <summary>
    ''' Unlike the api calls, this result type is LoginResult rather than a ResponseApiServices
    ''' variant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class authLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' A failed login attempt that surfaces as an exception is stored here and resurfaces on
        ''' reading Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As LoginResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the LoginResult from index 0. A handler that sees an exception here has
                ' no LoginResult to inspect at all.
                Return CType(Me.results(0),LoginResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for authLogout.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub authLogoutCompletedEventHandler(ByVal sender As Object, ByVal e As authLogoutCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class authLogoutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' results is still stored even though its element is exposed without a type.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Object, so callers get index 0 with no cast and must decide for themselves
        ''' what, if anything, it holds.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' Without a CType there is no InvalidCastException path. Only the base checks and
                ' the array indexing can throw here.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for authUser_companies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub authUser_companiesCompletedEventHandler(ByVal sender As Object, ByVal e As authUser_companiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class authUser_companiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The array of companies ends up nested inside results, as its first element.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns an array, so an empty Company() and Nothing are different outcomes that a
        ''' handler should treat separately.
        ''' </summary>
        Public ReadOnly Property Result() As Company()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast hands back the stored array instance itself, so changes a handler makes
                ' to its elements are seen by any later reader of Result.
                Return CType(Me.results(0),Company())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for the restart control call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub controlRestart_apacheCompletedEventHandler(ByVal sender As Object, ByVal e As controlRestart_apacheCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class controlRestart_apacheCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the restart call's outcome in the same way as the api operations.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' The outcome is reported as ResponseApiServices, so failure details beyond Error
                ' live inside that object.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for get_ver.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub get_verCompletedEventHandler(ByVal sender As Object, ByVal e As get_verCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_verCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' results holds an Application() array at index 0 when the call succeeds.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The XmlArrayItem attribute describes the array's elements as items named "item",
        ''' unqualified, which may be nil. Nothing-valued entries in the returned array are
        ''' therefore possible.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=true, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public ReadOnly Property Result() As Application()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array instance. For example, a response whose index 0 is an
                ' Application() with three entries yields that same three-entry array, and entries
                ' may be Nothing.
                Return CType(Me.results(0),Application())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for installApplications.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub installApplicationsCompletedEventHandler(ByVal sender As Object, ByVal e As installApplicationsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class installApplicationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The install outcome is stored for the handler to inspect, as in every other class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As InstallResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns InstallResponse, which is shared with installApplications_ready, so one
                ' processing routine can take either payload.
                Return CType(Me.results(0),InstallResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion signature for installApplications_ready.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub installApplications_readyCompletedEventHandler(ByVal sender As Object, ByVal e As installApplications_readyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class installApplications_readyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Constructed the same way as installApplicationsCompletedEventArgs, with its own type so
        ''' the two completions stay distinct.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As InstallResponse
            Get
                ' Failure or cancellation of the call throws here before the InstallResponse is
                ' read.
                Me.RaiseExceptionIfNecessary
                ' The last getter in the file follows the same rule as the rest: index 0, cast to
                ' the declared type, Nothing passed through unchanged.
                Return CType(Me.results(0),InstallResponse)
            End Get
        End Property
    End Class
    
End Namespace
