''' <summary>
''' The COM interface IPFIELDEVENTInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPFIELDEVENTInterface

    Property FieldName() As String
    Property FilterValuesCount() As Integer
    Property FilterValues() As CLSFW_PFILTERVALUES
    Property FilterValuesIncluded() As CLSFW_PFILTERVALUES
    Property FilterValuesExcluded() As CLSFW_PFILTERVALUES
    Property FilterValuesExcludedCount() As Integer
    Property FilterValuesIncludedCount() As Integer

End Interface
