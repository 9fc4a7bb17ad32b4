' Defines the contracts for a key-value globals store and for an event messenger that raises
' startup, shutdown and named application events. It also defines an IDispatch sink so that COM
' clients can receive those three events. A toolbox interface exposes both objects next to an
' Initialize method.
Imports System.Runtime.InteropServices

Namespace MES.InteropFormTools

Public Interface IInteropEventMessenger
    Event ApplicationStartedup()
    Event ApplicationShutdown()
    Event ApplicationEventRaised(ByVal eventName As String, ByVal eventArgs As Object)

    Sub RaiseApplicationStartedupEvent()
    Sub RaiseApplicationShutdownEvent()
    Sub RaiseApplicationEvent(ByVal eventName As String, ByVal eventArgs As Object)
End Interface

<ComVisible(True)>
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface IInteropEventMessengerEventSink
    ''' <summary>
    ''' COM clients bind to these dispatch numbers, so changing them breaks existing event handlers.
    ''' </summary>
    <DispId(1)>
    Sub ApplicationStartedup()
    <DispId(2)>
    Sub ApplicationShutdown()
    <DispId(3)>
    Sub ApplicationEventRaised(ByVal eventName As String, ByVal eventArgs As Object)
End Interface

Public Interface IInteropGlobals
    Sub Add(ByVal key As Object, ByVal value As Object)
    Sub Remove(ByVal key As Object)
    Function ContainsKey(ByVal key As Object) As Boolean
End Interface

Public Interface IInteropToolbox
    ReadOnly Property Globals As InteropGlobals
    ReadOnly Property EventMessenger As InteropEventMessenger
    Sub Initialize()
End Interface

End Namespace
