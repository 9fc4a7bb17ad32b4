Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess

''' <summary>
''' Installs JalvotroUpdaterService (installutil). The account it runs under is asked for with
''' SetAccountForm before the install.
''' </summary>
<RunInstaller(True)>
Public Class ProjectInstaller
    Inherits Installer

    Private WithEvents processInstaller As New ServiceProcessInstaller()
    Private serviceInstaller As New ServiceInstaller()

    Public Sub New()
        serviceInstaller.ServiceName = "JalvotroUpdaterService"
        serviceInstaller.DisplayName = "SolraDex JalvotroUpdaterService"
        serviceInstaller.StartType = ServiceStartMode.Automatic
        Installers.Add(processInstaller)
        Installers.Add(serviceInstaller)
    End Sub

    Private Sub processInstaller_BeforeInstall(ByVal sender As Object, ByVal e As InstallEventArgs) Handles processInstaller.BeforeInstall
        Using frm As New SetAccountForm()
            If frm.ShowDialog() <> DialogResult.OK Then
                Throw New InstallException("Installazione annullata")
            End If
            If frm.Local Then
                processInstaller.Account = ServiceAccount.LocalSystem
            Else
                processInstaller.Account = ServiceAccount.User
                processInstaller.Username = frm.User
                processInstaller.Password = frm.Password
            End If
        End Using
    End Sub

End Class
