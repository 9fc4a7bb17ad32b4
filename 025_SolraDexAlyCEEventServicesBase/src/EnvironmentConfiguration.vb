' Missing own code of the product, written from its callers (BaseServiceSetting and the configurator in 004):
' one environment (ambiente) an event service works on, with its company code and application user.
Public Class EnvironmentConfiguration

    Public Property Environment As String

    Public Property CompanyCode As String

    Public Property ApplicationUser As String

End Class
