' Missing generated code of the smartAppService web-service proxy, written by hand in the form the proxy
' generator gives it: the *CompletedEventHandler delegates (and the *CompletedEventArgs it lacks) of
' the asynchronous operations.
Namespace smartAppService

    Public Delegate Sub InstallPageCompletedEventHandler(ByVal sender As Object, ByVal e As InstallPageCompletedEventArgs)
    Public Delegate Sub InstallWidgetsCompletedEventHandler(ByVal sender As Object, ByVal e As InstallWidgetsCompletedEventArgs)
    Public Delegate Sub test_fileCompletedEventHandler(ByVal sender As Object, ByVal e As test_fileCompletedEventArgs)

End Namespace
