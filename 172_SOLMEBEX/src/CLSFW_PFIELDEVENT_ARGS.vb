Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
''' <summary>
''' Holds a field's filter state for the host. The counts are set separately from the value
''' collections, so nothing here keeps them in step, and the caller must fill both.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PFIELDEVENT_ARGS
    Implements IPFIELDEVENTInterface

    ''' <summary>
    ''' The field name starts as Nothing, each collection starts unset, and the three counts start
    ''' at zero, so a reader cannot tell an unassigned count from a true zero.
    ''' </summary>
    Private _FieldName As String
    Private _FilterValuesCount As Integer
    Private _FilterValuesExcludedCount As Integer
    Private _FilterValuesIncludedCount As Integer
    Private _FilterValues As CLSFW_PFILTERVALUES
    Private _FilterValuesExcluded As CLSFW_PFILTERVALUES
    Private _FilterValuesIncluded As CLSFW_PFILTERVALUES


    ''' <summary>
    ''' Stores the name exactly as given, with no check, so Nothing or an empty name passes through
    ''' unchanged. Because of ClassInterfaceType.None, COM clients reach this and the other
    ''' properties only through IPFIELDEVENTInterface.
    ''' </summary>
    Public Property FieldName() As String Implements IPFIELDEVENTInterface.FieldName
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value

        End Set
    End Property

    ''' <summary>
    ''' Count of all filter values, kept apart from the included and excluded counts.
    ''' </summary>
    Public Property FilterValuesCount() As Integer Implements IPFIELDEVENTInterface.FilterValuesCount
        Get
            Return _FilterValuesCount
        End Get
        Set(ByVal value As Integer)
            _FilterValuesCount = value

        End Set
    End Property

    ''' <summary>
    ''' Returns whatever was last assigned. Assigning a new collection here leaves FilterValuesCount
    ''' as it was.
    ''' </summary>
    Public Property FilterValues() As CLSFW_PFILTERVALUES Implements IPFIELDEVENTInterface.FilterValues
        Get
            Return _FilterValues
        End Get
        Set(ByVal value As CLSFW_PFILTERVALUES)
            _FilterValues = value
        End Set
    End Property
    ''' <summary>
    ''' Plain storage. FilterValuesIncludedCount does not follow changes to this collection.
    ''' </summary>
    Public Property FilterValuesIncluded() As CLSFW_PFILTERVALUES Implements IPFIELDEVENTInterface.FilterValuesIncluded
        Get
            Return _FilterValuesIncluded
        End Get
        Set(ByVal value As CLSFW_PFILTERVALUES)
            _FilterValuesIncluded = value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage, like the included collection. FilterValuesExcludedCount must be set on its
    ''' own.
    ''' </summary>
    Public Property FilterValuesExcluded() As CLSFW_PFILTERVALUES Implements IPFIELDEVENTInterface.FilterValuesExcluded
        Get
            Return _FilterValuesExcluded
        End Get
        Set(ByVal value As CLSFW_PFILTERVALUES)
            _FilterValuesExcluded = value
        End Set
    End Property


    ''' <summary>
    ''' Any integer is accepted, including a negative or one larger than FilterValuesCount. Nothing
    ''' ties this count to the included count or to the total.
    ''' </summary>
    Public Property FilterValuesExcludedCount() As Integer Implements IPFIELDEVENTInterface.FilterValuesExcludedCount
        Get
            Return _FilterValuesExcludedCount
        End Get
        Set(ByVal value As Integer)
            _FilterValuesExcludedCount = value

        End Set
    End Property

    ''' <summary>
    ''' For example, setting this to 3 while FilterValuesIncluded holds five values keeps both as
    ''' set, and a reader must decide which to trust.
    ''' </summary>
    Public Property FilterValuesIncludedCount() As Integer Implements IPFIELDEVENTInterface.FilterValuesIncludedCount
        Get
            Return _FilterValuesIncludedCount
        End Get
        Set(ByVal value As Integer)
            _FilterValuesIncludedCount = value

        End Set
    End Property

End Class
