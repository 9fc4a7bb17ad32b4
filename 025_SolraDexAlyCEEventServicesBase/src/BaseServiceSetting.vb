' Missing own code of the product, written from its callers (EventServiceUtility.Load/SaveServiceSettings and
' the configurator in 004): the base of an event service's settings, kept as JSON in the file GetIniFileName
' names, with the environments (ambiente, company, application user) the service works on.
Public MustInherit Class BaseServiceSetting
    Implements IServiceSetting

    Private ReadOnly _environmentsConfiguration As New HashSet(Of EnvironmentConfiguration)

    Public MustOverride Function GetIniFileName() As String Implements IServiceSetting.GetIniFileName

    Public ReadOnly Property EnvironmentsConfiguration As HashSet(Of EnvironmentConfiguration) Implements IServiceSetting.EnvironmentsConfiguration
        Get
            Return _environmentsConfiguration
        End Get
    End Property

    ''' <summary>
    ''' Replaces the environments with the given ones.
    ''' </summary>
    Public Sub SetEnvironmentConfigurations(environmentConfiguration As IEnumerable(Of EnvironmentConfiguration)) Implements IServiceSetting.SetEnvironmentConfigurations
        _environmentsConfiguration.Clear()
        _environmentsConfiguration.UnionWith(environmentConfiguration)
    End Sub

End Class
