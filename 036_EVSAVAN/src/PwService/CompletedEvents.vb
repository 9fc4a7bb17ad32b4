' Missing generated code of the PwService web-service proxy, written by hand in the form the proxy
' generator gives it: the *CompletedEventHandler delegates (and the *CompletedEventArgs it lacks) of
' the asynchronous operations.
Namespace PwService

    Public Delegate Sub registra_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As registra_proceduraCompletedEventArgs)
    Public Delegate Sub pubblica_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As pubblica_proceduraCompletedEventArgs)
    Public Delegate Sub aggiorna_menu_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As aggiorna_menu_proceduraCompletedEventArgs)

End Namespace
