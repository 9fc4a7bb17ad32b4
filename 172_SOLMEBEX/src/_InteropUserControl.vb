''' <summary>
''' The COM interface of InteropUserControl (missing from the sources): the members that the control marks
''' with Implements _InteropUserControl.
''' </summary>
Public Interface _InteropUserControl

    Property Visible() As Boolean
    Property Enabled() As Boolean
    Property ForegroundColor() As Integer
    Property BackgroundColor() As Integer
    Property BackgroundImage() As System.Drawing.Image
    Sub Refresh()
    Property HasActiveInterface() As Boolean
    Property CodiceLingua() As String
    Property idProfiloDefault() As Integer
    Property CanPrsLayout() As Boolean
    Property UserIsAdministrator() As Boolean
    Property DisableLayoutManage() As Boolean
    Property DisableAdvancedLayout() As Boolean
    Property DisableColorMenu() As Boolean
    Property DefaultExportFileName() As String
    Property AlternativeLayoutCode() As String
    Property ShowGrandTotalsForSingleValues() As Boolean
    Property ShowDataHeaders() As Boolean
    Property ShowFilterHeaders() As Boolean
    Property ShowColumnHeaders() As Boolean
    Property ShowRowTotals() As Boolean
    Property ShowColumnGrandTotals() As Boolean
    Property ShowColumnGrandTotalHeader() As Boolean
    Property ShowRowGrandTotals() As Boolean
    Property ShowRowGrandTotalHeader() As Boolean
    Property MultiSelect() As Boolean
    Property EnableAppearanceFocusedCell() As Boolean
    Property ConnectionString() As String
    Property QueryString() As String
    Property CodiceDitta() As Integer
    Property IdUtente() As Integer
    Property IdVoceTS() As Integer
    Property IsInitialized() As Boolean
    Property ColumnTotalsLocation() As InteropUserControl.enm_TOTALSLOCATION
    Property LeftTopCoord() As CLSFW_PCELLCOORD
    Sub SetLeftTopCoord(ByVal X As Integer, ByVal Y As Integer)
    Property FieldValueHAlign() As enm_PHORIZALIGN
    Property RowFieldValueHAlign() As enm_PHORIZALIGN
    Property FieldValueTotalHAlign() As enm_PHORIZALIGN
    Property FieldsValueGrandTotalHAlign() As enm_PHORIZALIGN
    Property HorizontalScrollType() As InteropUserControl.enm_HSCROLLTYPE
    Property AllowDragFieldHeaders() As Boolean
    Property AllowResizing() As Boolean
    Property HideBlankRows() As Boolean
    Property FakeField() As String
    ReadOnly Property GetFakeValue() As Object
    Sub SetFakeValue(ByVal value As Object)
    Sub AddDataAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False)
    Sub AddRowAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False)
    Sub AddColumnAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False)
    Sub AddFilterAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False)
    Function FieldsCount() As Integer
    Function Fields() As CLSFW_PFIELDS
    Function Field(ByVal DataField As String) As CLSFW_PFIELD
    Function DataAreaFields() As CLSFW_PFIELDS
    Function DataAreaField(ByVal DataField As String) As CLSFW_PFIELD
    Function RowAreaFields() As CLSFW_PFIELDS
    Function RowAreaField(ByVal DataField As String) As CLSFW_PFIELD
    Function ColumnAreaFields() As CLSFW_PFIELDS
    Function ColumnAreaField(ByVal DataField As String) As CLSFW_PFIELD
    Function FilterAreaFields() As CLSFW_PFIELDS
    Function FilterAreaField(ByVal DataField As String) As CLSFW_PFIELD

End Interface
