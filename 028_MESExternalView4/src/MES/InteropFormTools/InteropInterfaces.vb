Imports MESExternalView4.MES.InteropFormTools
Namespace MES.InteropFormTools
''' <summary>
''' Both properties return the concrete InteropGlobals and InteropEventMessenger classes rather than
''' their interfaces, so implementers must expose those exact types.
''' </summary>
Public Interface IInteropToolbox
    ReadOnly Property Globals() As InteropGlobals
    ReadOnly Property EventMessenger() As InteropEventMessenger
    Sub Initialize()
End Interface
''' <summary>
''' Keys and values are typed Object, so any value can act as a key; what happens on duplicate or
''' missing keys is left to implementers.
''' </summary>
Public Interface IInteropGlobals
    Sub Add(ByVal key As Object, ByVal value As Object)
    Sub Remove(ByVal key As Object)
    Function ContainsKey(ByVal key As Object) As Boolean
End Interface
''' <summary>
''' Each Raise method pairs with the delegate of matching shape: the two lifecycle events carry no
''' data, while application events carry a name and an untyped payload.
''' </summary>
Public Interface IInteropEventMessenger
    Delegate Sub ApplicationStartedupEventHandler()
    Delegate Sub ApplicationShutdownEventHandler()
    Delegate Sub ApplicationEventRaisedEventHandler(ByVal eventName As String, ByVal eventArgs As Object)
    Sub RaiseApplicationStartedupEvent()
    Sub RaiseApplicationShutdownEvent()
    Sub RaiseApplicationEvent(ByVal eventName As String, ByVal eventArgs As Object)
End Interface
''' <summary>
''' This interface is IDispatch-only, so COM clients bind late. DispIds 1 to 3 identify each event
''' and must stay stable for existing sinks.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IInteropEventMessengerEventSink
    <System.Runtime.InteropServices.DispId(1)> _
    Sub ApplicationStartedup()
    <System.Runtime.InteropServices.DispId(2)> _
    Sub ApplicationShutdown()
    ''' <summary>
    ''' The parameters match ApplicationEventRaisedEventHandler one for one.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Sub ApplicationEventRaised(ByVal eventName As String, ByVal eventArgs As Object)
End Interface
End Namespace
