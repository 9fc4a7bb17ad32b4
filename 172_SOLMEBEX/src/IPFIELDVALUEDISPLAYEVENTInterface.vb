''' <summary>
''' Read-write display text for a field value, with its field, area and value kind.
''' </summary>
Public Interface IPFIELDVALUEDISPLAYEVENTInterface

    Property ValueType() As enm_PVALUETYPE
    Property DisplayText() As String
    Property DataField() As String
    Property Area() As enm_PAREA

End Interface
