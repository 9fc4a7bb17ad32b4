''' <summary>
''' Accumulates key/value pairs as CLSFW_BASEKEYVAL objects in a list that is created on the first
''' AddElement, and hands them out as an array.
''' </summary>
Public Class CLSFW_DATA

    Public Const ClassId As String = "12350f30-6220-4bed-b936-a581b7169e10"
    Public Const InterfaceId As String = "244c8552-22d7-439c-bab7-7bf01841efd8"
    Public Const EventsId As String = "d3e8e4e2-ca6c-4b04-bf20-2a9106b5f708"

#Region "FWBO"

    Private _elements As List(Of CLSFW_BASEKEYVAL)

    ''' <summary>
    ''' Returns 0 after appending and -1 if an exception occurs. Duplicate keys are kept as separate
    ''' entries in insertion order.
    ''' </summary>
    Public Function AddElement(ByVal pkey As String, _
                              ByVal pvalue As String) As Long

        Try
            If (_elements Is Nothing) Then
                _elements = New List(Of CLSFW_BASEKEYVAL)
            End If

            Dim newP As New CLSFW_BASEKEYVAL
            newP.key = pkey
            newP.value = pvalue
            _elements.Add(newP)

            Return 0

        Catch ex As Exception
            Return -1
        End Try

    End Function

    Public ReadOnly Property elements() As CLSFW_BASEKEYVAL()
        Get
            ' Returns Nothing until the first AddElement. After that, ToArray gives a new array,
            ' so replacing its slots leaves the stored list unchanged, though the element objects
            ' are shared.
            If (_elements Is Nothing) Then Return Nothing

            Return _elements.ToArray()
        End Get
    End Property

#End Region

End Class
