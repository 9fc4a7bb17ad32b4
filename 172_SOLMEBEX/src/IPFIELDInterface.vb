''' <summary>
''' Describes one pivot field: its data column, the area it sits in, and how its values are
''' summarized, sorted, formatted and aligned. It also sets the editor, mask and combo style used
''' when its cells are edited. Drag and expand options use enm_DEFBOOLEAN, so they can stay at a
''' default instead of being forced on or off. Combo items are added one at a time through
''' EditorAddComboItem rather than set as a list.
''' </summary>
Public Interface IPFIELDInterface

    Property Caption() As String
    Property DataField() As String
    Property Area() As enm_PAREA
    Property SummaryType() As enm_PSUMMARYTYPE
    Property Visible() As Boolean
    Property FieldEdit() As enm_PEDITORS
    Property FieldEditType() As enm_PMASKTYPE
    Property FieldEditMask() As String
    Property EditorTextHAlign() As enm_PHORIZALIGN
    Property EditorComboTextEditStyle() As enm_PEDITTEXTSTYLE
    Property Width() As Integer
    Property MinWidth() As Integer
    Property AllowEdit() As Boolean
    Property CellFormatString() As String
    Property CellFormatType() As enm_PFORMATTYPE
    Property CellTextHAlign() As enm_PHORIZALIGN
    Property ValueFormatString() As String
    Property ValueFormatType() As enm_PFORMATTYPE
    Property TotalsVisibility() As enm_PTOTALSVISIBILITY
    Property EditorComboNumRows() As Integer
    Property AllowDragHeader() As enm_DEFBOOLEAN
    Property AllowExpand() As enm_DEFBOOLEAN
    Property SortOrder() As enm_PSORTORDER
    Property IsFixedWidth() As Boolean
    Property EmptyValueText() As String
    Property AllowShowBlanksFilter() As Boolean

    Sub EditorAddComboItem(ByVal Value As String)

    Property SortMode() As enm_PSORTMODE


End Interface
