' Stand-in for the type libraries VBRInterfaces and IgxWCGlobal of the VB6 ERP host: the contract between
' the host's forms (Form) and the widgets they hold (Widget, IWidget), with the members that 172's
' pivot-grid control implements and calls, and the host's JSON parser (IgxWCGlobal.VBRGlobal). The host
' itself is not part of this tree.
Namespace VBRInterfaces

    ''' <summary>The messages that the host sends to a widget (mouse, clicks, commands).</summary>
    Public Interface IWidget
        Sub OnMessage(ByVal eventId As Short, Optional ByVal args As Object = Nothing)
    End Interface

    ''' <summary>A control that the host's form holds and renders.</summary>
    Public Interface Widget
        Inherits IWidget
        Property Parent As Integer
        ReadOnly Property ParentHex As String
        ReadOnly Property PropertiesValue As String
        Property PropertyValue(ByVal idProperty As String) As Object
        Property Form As Form
        ReadOnly Property Handle As Integer
        ReadOnly Property HexHandle As String
        ReadOnly Property Name As String
        ReadOnly Property WidgetType As String
        Sub OnQueryData(Optional ByVal Offset As Short = 1, Optional ByVal NumRecord As Short = 150, Optional ByVal Query As String = "")
    End Interface

    ''' <summary>The host's form, told when a widget is created and when its properties change.</summary>
    Public Interface Form
        Sub OnCreateWidget(ByVal widget As Widget)
        Sub OnUpdateWidgetProperty(ByVal widget As Widget, ByVal ParamArray propertyNames As String())
        ''' <summary>A message of the widget for the host's web renderer: a command and its JSON payload.</summary>
        Sub OnWidgetMessage(ByVal widget As Widget, ByVal command As String, ByVal json As String)
    End Interface

End Namespace

Namespace IgxWCGlobal

    ''' <summary>
    ''' The host's global object: JSonParse turns a JSON text into nodes read as node("key").Value
    ''' (arrays give a list of their items' values, objects stay nodes).
    ''' </summary>
    Public Class VBRGlobal
        Public Function JSonParse(ByVal json As String) As Object
            Return New JsonNode(New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(json))
        End Function
    End Class

    Public Class JsonNode
        Private ReadOnly _value As Object

        Public Sub New(ByVal value As Object)
            _value = value
        End Sub

        ''' <summary>The member with that name (Nothing when absent).</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As JsonNode
            Get
                Dim d = TryCast(_value, IDictionary(Of String, Object))
                If d Is Nothing OrElse Not d.ContainsKey(key) Then Return Nothing
                Return New JsonNode(d(key))
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                If TypeOf _value Is IDictionary(Of String, Object) Then Return Me
                Dim list = TryCast(_value, Object())
                If list IsNot Nothing Then
                    Return list.Select(Function(x) New JsonNode(x).Value).ToList()
                End If
                Return _value
            End Get
        End Property
    End Class

End Namespace
