''' <summary>
''' Exposes only a read-only Count and has no member for reading items.
''' </summary>
Public Interface IPFIELDSInterface

    ReadOnly Property Count() As Integer

End Interface
