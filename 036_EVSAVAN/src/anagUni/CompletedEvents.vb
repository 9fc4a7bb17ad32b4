' Missing generated code of the anagUni web-service proxy, written by hand in the form the proxy
' generator gives it: the *CompletedEventHandler delegates (and the *CompletedEventArgs it lacks) of
' the asynchronous operations.
Namespace anagUni

    Public Delegate Sub create_batchCompletedEventHandler(ByVal sender As Object, ByVal e As create_batchCompletedEventArgs)
    Public Delegate Sub esegui_servizioCompletedEventHandler(ByVal sender As Object, ByVal e As esegui_servizioCompletedEventArgs)
    Public Delegate Sub findCompletedEventHandler(ByVal sender As Object, ByVal e As findCompletedEventArgs)
    Public Delegate Sub findAnagCompletedEventHandler(ByVal sender As Object, ByVal e As findAnagCompletedEventArgs)
    Public Delegate Sub getCompletedEventHandler(ByVal sender As Object, ByVal e As getCompletedEventArgs)
    Public Delegate Sub get_all_not_syncCompletedEventHandler(ByVal sender As Object, ByVal e As get_all_not_syncCompletedEventArgs)
    Public Delegate Sub get_proc_for_anagCompletedEventHandler(ByVal sender As Object, ByVal e As get_proc_for_anagCompletedEventArgs)
    Public Delegate Sub insert_storiciCompletedEventHandler(ByVal sender As Object, ByVal e As insert_storiciCompletedEventArgs)
    Public Delegate Sub isdeletableCompletedEventHandler(ByVal sender As Object, ByVal e As isdeletableCompletedEventArgs)
    Public Delegate Sub issubscribedCompletedEventHandler(ByVal sender As Object, ByVal e As issubscribedCompletedEventArgs)
    Public Delegate Sub loginCompletedEventHandler(ByVal sender As Object, ByVal e As loginCompletedEventArgs)
    Public Delegate Sub logoutCompletedEventHandler(ByVal sender As Object, ByVal e As logoutCompletedEventArgs)

    Public Class logoutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUSrvResNd
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUSrvResNd)
            End Get
        End Property
    End Class

    Public Delegate Sub mgetCompletedEventHandler(ByVal sender As Object, ByVal e As mgetCompletedEventArgs)

    Public Class mgetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAnagraficheOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAnagraficheOut)
            End Get
        End Property
    End Class

    Public Delegate Sub result_ui_createCompletedEventHandler(ByVal sender As Object, ByVal e As result_ui_createCompletedEventArgs)

    Public Class result_ui_createCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUResuiUpdateOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUResuiUpdateOut)
            End Get
        End Property
    End Class

    Public Delegate Sub result_ui_elenco_storiciCompletedEventHandler(ByVal sender As Object, ByVal e As result_ui_elenco_storiciCompletedEventArgs)

    Public Class result_ui_elenco_storiciCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUGetOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUGetOut)
            End Get
        End Property
    End Class

    Public Delegate Sub result_ui_findCompletedEventHandler(ByVal sender As Object, ByVal e As result_ui_findCompletedEventArgs)

    Public Class result_ui_findCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUResuiLookupOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUResuiLookupOut)
            End Get
        End Property
    End Class

    Public Delegate Sub result_ui_lookupCompletedEventHandler(ByVal sender As Object, ByVal e As result_ui_lookupCompletedEventArgs)

    Public Class result_ui_lookupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUResuiLookupOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUResuiLookupOut)
            End Get
        End Property
    End Class

    Public Delegate Sub result_ui_updateCompletedEventHandler(ByVal sender As Object, ByVal e As result_ui_updateCompletedEventArgs)

    Public Class result_ui_updateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUResuiUpdateOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUResuiUpdateOut)
            End Get
        End Property
    End Class

    Public Delegate Sub storico_presenteCompletedEventHandler(ByVal sender As Object, ByVal e As storico_presenteCompletedEventArgs)

    Public Class storico_presenteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUStoricoPresenteOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUStoricoPresenteOut)
            End Get
        End Property
    End Class

    Public Delegate Sub subscribeCompletedEventHandler(ByVal sender As Object, ByVal e As subscribeCompletedEventArgs)

    Public Class subscribeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUSubscribeOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUSubscribeOut)
            End Get
        End Property
    End Class

    Public Delegate Sub syncCompletedEventHandler(ByVal sender As Object, ByVal e As syncCompletedEventArgs)

    Public Class syncCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUUpdsyncOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUUpdsyncOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_configCompletedEventHandler(ByVal sender As Object, ByVal e As ui_configCompletedEventArgs)

    Public Class ui_configCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiLookupOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiLookupOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_createCompletedEventHandler(ByVal sender As Object, ByVal e As ui_createCompletedEventArgs)

    Public Class ui_createCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiUpdateOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiUpdateOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_elenco_storiciCompletedEventHandler(ByVal sender As Object, ByVal e As ui_elenco_storiciCompletedEventArgs)

    Public Class ui_elenco_storiciCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiLookupOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiLookupOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_findCompletedEventHandler(ByVal sender As Object, ByVal e As ui_findCompletedEventArgs)

    Public Class ui_findCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUFindOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUFindOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_lookupCompletedEventHandler(ByVal sender As Object, ByVal e As ui_lookupCompletedEventArgs)

    Public Class ui_lookupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiLookupOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiLookupOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_updateCompletedEventHandler(ByVal sender As Object, ByVal e As ui_updateCompletedEventArgs)

    Public Class ui_updateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiUpdateOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiUpdateOut)
            End Get
        End Property
    End Class

    Public Delegate Sub ui_update_deleteCompletedEventHandler(ByVal sender As Object, ByVal e As ui_update_deleteCompletedEventArgs)

    Public Class ui_update_deleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUuiUpdateOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUuiUpdateOut)
            End Get
        End Property
    End Class

    Public Delegate Sub unSyncAndDeleteCompletedEventHandler(ByVal sender As Object, ByVal e As unSyncAndDeleteCompletedEventArgs)

    Public Class unSyncAndDeleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUunSyncOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUunSyncOut)
            End Get
        End Property
    End Class

    Public Delegate Sub unsubscribeCompletedEventHandler(ByVal sender As Object, ByVal e As unsubscribeCompletedEventArgs)

    Public Class unsubscribeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUSrvResNd
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUSrvResNd)
            End Get
        End Property
    End Class

    Public Delegate Sub updsyncCompletedEventHandler(ByVal sender As Object, ByVal e As updsyncCompletedEventArgs)

    Public Class updsyncCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUUpdsyncOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUUpdsyncOut)
            End Get
        End Property
    End Class

    Public Delegate Sub updsync_storicoCompletedEventHandler(ByVal sender As Object, ByVal e As updsync_storicoCompletedEventArgs)

    Public Class updsync_storicoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objAUUpdsyncOut
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), objAUUpdsyncOut)
            End Get
        End Property
    End Class


End Namespace
