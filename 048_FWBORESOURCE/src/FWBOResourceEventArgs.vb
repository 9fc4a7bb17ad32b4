''' <summary>
''' Event argument carrying one settable text message; the parameterless constructor leaves it
''' Nothing until assigned, and the class is hidden from COM.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class FWBOResourceEventArgs
    Inherits EventArgs

    Private _Message As String

    Public Property Message() As String
        Set(value As String)
            Me._Message = value
        End Set
        Get
            Return Me._Message
        End Get
    End Property

    Public Sub New()

    End Sub
End Class
