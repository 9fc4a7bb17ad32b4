Imports System.Runtime.InteropServices

Namespace MES.InteropFormTools

''' <summary>
''' Each Raise method pairs with the event of the same name, and the three events match the sink
''' interface below in name and parameters.
''' </summary>
Public Interface IInteropEventMessenger
    Event ApplicationStartedup()
    Event ApplicationShutdown()
    Event ApplicationEventRaised(ByVal eventName As String, ByVal eventArgs As Object)
    Sub RaiseApplicationStartedupEvent()
    Sub RaiseApplicationShutdownEvent()
    Sub RaiseApplicationEvent(ByVal eventName As String, ByVal eventArgs As Object)
End Interface

''' <summary>
''' Late-bound hosts receive these events through IDispatch by DispId. Renumbering 1 to 3 breaks
''' handlers already written against them.
''' </summary>
<ComVisible(True), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IInteropEventMessengerEventSink
    <DispId(1)> _
    Sub ApplicationStartedup()
    <DispId(2)> _
    Sub ApplicationShutdown()
    ''' <summary>
    ''' The parameter types must stay String and Object so COM handlers line up with the
    ''' ApplicationEventRaised event above.
    ''' </summary>
    <DispId(3)> _
    Sub ApplicationEventRaised(ByVal eventName As String, ByVal eventArgs As Object)
End Interface

''' <summary>
''' Keys and values are typed Object, so callers can pass any value type.
''' </summary>
Public Interface IInteropGlobals
    Sub Add(ByVal key As Object, ByVal value As Object)
    Sub Remove(ByVal key As Object)
    Function ContainsKey(ByVal key As Object) As Boolean
End Interface

Public Interface IInteropToolbox
    ''' <summary>
    ''' Both properties return the concrete classes, not the interfaces declared here.
    ''' </summary>
    ReadOnly Property Globals() As InteropGlobals
    ReadOnly Property EventMessenger() As InteropEventMessenger
    Sub Initialize()
End Interface

End Namespace
