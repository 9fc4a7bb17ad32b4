' Carries the details of a pivot field value display text event to
' IPFIELDVALUEDISPLAYEVENTInterface callers. Area, DataField and ValueType are stored values,
' while DisplayText also writes into the wrapped PivotFieldDisplayTextEventArgs so the new text
' reaches the grid.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PFIELDVALUEDISPLAYEVENT_ARGS
    Implements IPFIELDVALUEDISPLAYEVENTInterface

    Private _ObjectRef As PivotFieldDisplayTextEventArgs

    Private _isBound As Boolean = False

    Private _ValueType As enm_PVALUETYPE

    Private _DisplayText As String

    Private _DataField As String

    Private _Area As enm_PAREA

    Public Property Area() As enm_PAREA Implements IPFIELDVALUEDISPLAYEVENTInterface.Area
        Get
            Return _Area
        End Get
        Set(ByVal value As enm_PAREA)
            _Area = value
        End Set
    End Property

    Public Property DataField() As String Implements IPFIELDVALUEDISPLAYEVENTInterface.DataField
        Get
            Return _DataField
        End Get
        Set(ByVal value As String)
            _DataField = value

        End Set
    End Property

    ''' <summary>
    ''' Not declared by the interface, so under ClassInterfaceType.None COM callers cannot reach it.
    ''' </summary>
    Public Property ObjectRef() As Object
        Get
            If _isBound Then
                Return _ObjectRef
            Else
                ' Until a value is assigned, the getter returns the Boolean False rather than
                ' Nothing; assigning Nothing still counts as bound, and from then on it returns
                ' Nothing.
                Return False
            End If
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
            _isBound = True
        End Set
    End Property


    Public Property ValueType() As enm_PVALUETYPE Implements IPFIELDVALUEDISPLAYEVENTInterface.ValueType
        Get
            Return _ValueType

        End Get
        Set(ByVal value As enm_PVALUETYPE)
            _ValueType = value

        End Set

    End Property

    Public Property DisplayText() As String Implements IPFIELDVALUEDISPLAYEVENTInterface.DisplayText
        Get
            Return _DisplayText
        End Get
        Set(ByVal value As String)
            _DisplayText = value

            ' Without wrapped args the text is only kept here and the grid is not changed.
            If Not (_ObjectRef Is Nothing) Then
                _ObjectRef.DisplayText = value
            End If


        End Set

    End Property

 End Class
