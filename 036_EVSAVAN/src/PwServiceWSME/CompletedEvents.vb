' Missing generated code of the PwServiceWSME web-service proxy, written by hand in the form the proxy
' generator gives it: the *CompletedEventHandler delegates (and the *CompletedEventArgs it lacks) of
' the asynchronous operations.
Namespace PwServiceWSME

    Public Delegate Sub aggiorna_dsn_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As aggiorna_dsn_proceduraCompletedEventArgs)
    Public Delegate Sub aggiorna_menu_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As aggiorna_menu_proceduraCompletedEventArgs)
    Public Delegate Sub carica_dettagli_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As carica_dettagli_proceduraCompletedEventArgs)
    Public Delegate Sub carica_traduzioni_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As carica_traduzioni_proceduraCompletedEventArgs)
    Public Delegate Sub import_servicesAdd_user_to_groupCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesAdd_user_to_groupCompletedEventArgs)
    Public Delegate Sub import_servicesCreate_groupCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesCreate_groupCompletedEventArgs)
    Public Delegate Sub import_servicesCreate_userCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesCreate_userCompletedEventArgs)
    Public Delegate Sub import_servicesImport_favouritesCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesImport_favouritesCompletedEventArgs)
    Public Delegate Sub import_servicesRemove_all_acla_to_groupCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesRemove_all_acla_to_groupCompletedEventArgs)
    Public Delegate Sub import_servicesRemove_all_acla_to_userCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesRemove_all_acla_to_userCompletedEventArgs)
    Public Delegate Sub import_servicesSet_acla_to_groupCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesSet_acla_to_groupCompletedEventArgs)
    Public Delegate Sub import_servicesSet_acla_to_userCompletedEventHandler(ByVal sender As Object, ByVal e As import_servicesSet_acla_to_userCompletedEventArgs)
    Public Delegate Sub registra_proceduraCompletedEventHandler(ByVal sender As Object, ByVal e As registra_proceduraCompletedEventArgs)

End Namespace
