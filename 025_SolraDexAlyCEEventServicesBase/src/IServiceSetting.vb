''' <summary>
''' Contract for a service's settings: its settings file name and a replaceable set of environment
''' configurations.
''' </summary>
Public Interface IServiceSetting
    Function GetIniFileName() As String
    ReadOnly Property EnvironmentsConfiguration As HashSet(Of EnvironmentConfiguration)
    Sub SetEnvironmentConfigurations(environmentConfiguration As IEnumerable(Of EnvironmentConfiguration))
End Interface
