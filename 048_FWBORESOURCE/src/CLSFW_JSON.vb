' Wraps one Newtonsoft JObject so COM callers can build, read and inspect JSON by property name
' without handling exceptions. Every method works on the private json field. Set methods replace a
' property, Add methods append to an array property and create the array on first use, and Get
' methods convert a property back to a basic type. Failures come back as return values: False from
' setters and adders, and fallbacks such as "", -1, Nothing or False from getters. Nested objects
' travel as other instances of this class and are unwrapped through ToJObject.
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq

''' <summary>
''' COM clients bind to these fixed identifiers, so changing the constants below gives the class a
''' new COM identity.
''' </summary>
<ComClass(CLSFW_JSON.ClassId, CLSFW_JSON.InterfaceId, CLSFW_JSON.EventsId)>
Public Class CLSFW_JSON
    Inherits CLSFW_BASE
    '+++++++++++++++++++++++++++++++++++++++++++
    'JSON STANDARD VERSION CLASS ID
    '+++++++++++++++++++++++++++++++++++++++++++
    Public Const ClassId As String = "be8bee24-ec25-4a88-b187-f8a85a793206"
    Public Const InterfaceId As String = "489798af-b27e-47d9-bd2e-0605a7dcba0a"
    Public Const EventsId As String = "b63d0c45-4f01-442a-b812-6028211f7334"

    ''' <summary>
    ''' Root object that every method reads and writes; Parse replaces it whole.
    ''' </summary>
    Private json As JObject
#Region "COSTRUTTORI"
    ''' <summary>
    ''' Starts empty so setters and adders work without calling Parse first.
    ''' </summary>
    Public Sub New()
        json = New JObject
    End Sub
    ''' <summary>
    ''' Stores the caller's reference, so edits made through this instance also show in that
    ''' JObject.
    ''' </summary>
    Public Sub New(obj As JObject)
        json = obj
    End Sub
#End Region

#Region "METODI JSON: GENERIC - SET - CHECK - ADD"
    ''' <summary>
    ''' JObject.Parse rejects text whose root is not an object, such as "[1,2]". The field is
    ''' assigned only after a successful parse, so a failure keeps the previous content.
    ''' </summary>
    Public Function Parse(JsonString As String) As Boolean
        Try
            Me.json = JObject.Parse(JsonString)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The indexer adds the property when missing and overwrites it otherwise; Set methods below
    ''' behave the same way.
    ''' </summary>
    Public Function SetNumber(Parameter As String, Value As Integer) As Boolean
        Try
            json(Parameter) = Value
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function SetBoolean(Parameter As String, Value As Boolean) As Boolean
        Try
            json(Parameter) = Value
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function SetDate(Parameter As String, Value As Date) As Boolean
        Try
            json(Parameter) = Value
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function SetString(Parameter As String, Value As String) As Boolean
        Try
            json(Parameter) = Value
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' A Nothing obj throws when ToJObject is called, and the method returns False.
    ''' </summary>
    Public Function SetObject(Parameter As String, obj As CLSFW_JSON) As Boolean
        Try
            json(Parameter) = obj.ToJObject
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddObject(Parameter As String, obj As CLSFW_JSON) As Boolean
        Try
            ' If the property exists but is not an array, the cast throws and the method returns
            ' False with the value unchanged. For example, after SetString("a","x"),
            ' AddString("a","y") returns False.
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            CType(json(Parameter), JArray).Add(obj.ToJObject)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddString(Parameter As String, Value As String) As Boolean
        Try
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            CType(json(Parameter), JArray).Add(Value)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddNumber(Parameter As String, Value As Integer) As Boolean
        Try
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            CType(json(Parameter), JArray).Add(Value)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddDate(Parameter As String, Value As Date) As Boolean
        Try
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            CType(json(Parameter), JArray).Add(Value)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddBoolean(Parameter As String, Value As Boolean) As Boolean
        Try
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            CType(json(Parameter), JArray).Add(Value)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region


#Region "METODI JSON: GET"

    ''' <summary>
    ''' A missing property yields Nothing, so ToString throws and "" is returned. String values come
    ''' back without quotes, while objects and arrays come back as JSON text.
    ''' </summary>
    Public Function GetString(Parameter As String) As String
        Try
            Return json(Parameter).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' A stored -1 cannot be told apart from a failure; use Exists to check that the property is
    ''' present.
    ''' </summary>
    Public Function GetNumber(Parameter As String) As Integer
        Try
            Return CType(json(Parameter), Integer)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Nothing converted to Date is Date.MinValue, so a failure returns that value.
    ''' </summary>
    Public Function GetDate(Parameter As String) As Date
        Try
            Return CType(json(Parameter), Date)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function GetBoolean(Parameter As String) As Boolean
        Try
            Return CType(json(Parameter), Boolean)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A property holding an array or scalar fails the cast and returns Nothing. The returned
    ''' wrapper shares the child token, so edits through it change this object.
    ''' </summary>
    Public Function GetObject(Parameter As String) As CLSFW_JSON
        Try
            If json(Parameter) Is Nothing Then Return Nothing
            Return New CLSFW_JSON(CType(json(Parameter), JObject))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


#End Region

#Region "METODI JSON: ARRAY - COUNT"
    ''' <summary>
    ''' Counts top-level properties only.
    ''' </summary>
    Public Function Count() As Integer
        Return json.Count
    End Function
    ''' <summary>
    ''' Has no Try, so a missing or non-array property throws to the caller, unlike the getters
    ''' around it.
    ''' </summary>
    Public Function ArrayElementCount(Parameter As String) As Integer
        Return CType(json(Parameter), JArray).Count
    End Function
    Public Function GetArrayElementString(Parameter As String, Index As Integer) As String
        Try
            Return CType(json(Parameter), JArray)(Index).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function GetArrayElementDate(Parameter As String, Index As Integer) As Date
        Try
            Return CType(CType(json(Parameter), JArray)(Index), Date)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Nothing converted to Boolean is False, so a failure cannot be told apart from a stored
    ''' false.
    ''' </summary>
    Public Function GetArrayElementBoolean(Parameter As String, Index As Integer) As Boolean
        Try
            Return CType(CType(json(Parameter), JArray)(Index), Boolean)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function GetArrayElementNumber(Parameter As String, Index As Integer) As Integer
        Try
            Return CType(CType(json(Parameter), JArray)(Index), Integer)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The wrapper shares the array element, as GetObject does.
    ''' </summary>
    Public Function GetArrayElementObject(Parameter As String, Index As Integer) As CLSFW_JSON
        Try
            Return New CLSFW_JSON(CType(CType(json(Parameter), JArray)(Index), JObject))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "METODI JSON: DROP - DISPOSE - TOSTRING"
    ''' <summary>
    ''' Only exceptions produce False; removing a name that is not present still returns True.
    ''' </summary>
    Public Function RemoveParameter(Parameter As String) As Boolean
        Try
            json.Remove(Parameter)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Overloads Sub Dispose()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' JToken.ToString emits indented JSON.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return json.ToString
    End Function
    ''' <summary>
    ''' Hidden from COM because JObject is not a COM type; SetObject and AddObject use it to unwrap
    ''' the other instance.
    ''' </summary>
    <ComVisible(False)>
    Public Function ToJObject() As JObject
        Return json
    End Function
#End Region

#Region "9.3.1: NULL VALUE_HANDLING"
    ''' <summary>
    ''' Newtonsoft stores a JSON null for Nothing, so the key stays and Exists still returns True.
    ''' </summary>
    Public Function SetNull(Parameter As String) As Boolean
        Try
            json(Parameter) = Nothing
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function AddNull(Parameter As String) As Boolean
        Try
            If json(Parameter) Is Nothing Then json(Parameter) = New JArray
            ' The cast selects the JToken overload, and the appended element becomes a JSON null.
            CType(json(Parameter), JArray).Add(CType(Nothing, JToken))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' A property holding JSON null is a null JValue rather than Nothing, so it counts as existing.
    ''' </summary>
    Public Function Exists(Parameter As String) As Boolean
        Try
            Return Not json(Parameter) Is Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Treats missing, [], {}, "" and null all as null. For {"a":[],"b":"","c":0}, a and b give
    ''' True and c gives False. Not Exists comes first and short-circuits, so .Type is never read
    ''' from a missing token.
    ''' </summary>
    Public Function IsNull(Parameter As String) As Boolean
        Try
            Return Not Exists(Parameter) OrElse (json(Parameter).Type = JTokenType.Array AndAlso Not json(Parameter).HasValues) OrElse _
                (json(Parameter).Type = JTokenType.Object AndAlso Not json(Parameter).HasValues) OrElse _
                (json(Parameter).Type = JTokenType.String AndAlso json(Parameter).ToString = String.Empty) OrElse _
                (json(Parameter).Type = JTokenType.Null)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unlike Parse, accepts any JSON value as the property, including arrays and scalars; invalid
    ''' text returns False and leaves the property unchanged.
    ''' </summary>
    Public Function AddJsonString(Parameter As String, JsonString As String) As Boolean
        Try
            json(Parameter) = JToken.Parse(JsonString)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

End Class
