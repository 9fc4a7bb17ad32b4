Namespace MES.InteropFormTools

    ''' <summary>Marks a form that a COM host can open through the interop toolbox.</summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=False)> _
    Public NotInheritable Class InteropFormAttribute
        Inherits Attribute
    End Class

    ''' <summary>Values shared between the COM host and the .NET forms, by key.</summary>
    Public Class InteropGlobals
        Implements IInteropGlobals

        Private ReadOnly _values As New Hashtable

        Default Public ReadOnly Property Item(ByVal key As Object) As Object
            Get
                Return _values(key)
            End Get
        End Property

        Public Sub Add(ByVal key As Object, ByVal value As Object) Implements IInteropGlobals.Add
            _values(key) = value
        End Sub

        Public Sub Remove(ByVal key As Object) Implements IInteropGlobals.Remove
            _values.Remove(key)
        End Sub

        Public Function ContainsKey(ByVal key As Object) As Boolean Implements IInteropGlobals.ContainsKey
            Return _values.ContainsKey(key)
        End Function

    End Class

    ''' <summary>Passes application events between the COM host and the .NET forms.</summary>
    Public Class InteropEventMessenger
        Implements IInteropEventMessenger

    Public Event ApplicationStartedup As IInteropEventMessenger.ApplicationStartedupEventHandler
    Public Event ApplicationShutdown As IInteropEventMessenger.ApplicationShutdownEventHandler
    Public Event ApplicationEventRaised As IInteropEventMessenger.ApplicationEventRaisedEventHandler

        Public Sub RaiseApplicationStartedupEvent() Implements IInteropEventMessenger.RaiseApplicationStartedupEvent
            RaiseEvent ApplicationStartedup()
        End Sub

        Public Sub RaiseApplicationShutdownEvent() Implements IInteropEventMessenger.RaiseApplicationShutdownEvent
            RaiseEvent ApplicationShutdown()
        End Sub

        Public Sub RaiseApplicationEvent(ByVal eventName As String, ByVal eventArgs As Object) Implements IInteropEventMessenger.RaiseApplicationEvent
            RaiseEvent ApplicationEventRaised(eventName, eventArgs)
        End Sub

    End Class

End Namespace
