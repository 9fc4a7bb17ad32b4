' Wraps one pivot grid field for IPFIELDInterface callers. Before BindField runs, each property
' only caches its value in a private field. After binding, most getters refresh that cache from
' the DevExpress PivotGridField and setters write through to it. Binding does not copy cached
' values onto the field, so earlier settings stay local until assigned again. Several members
' (alignment, sort, drag, expand, empty text, combo items) use the bound field directly and need
' binding first, and FieldEdit builds the editor from the mask, mask type and combo style, so
' those must be set before it.
Imports SOLMEBEX.InteropUserControl
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PFIELD

    Implements IPFIELDInterface

    ''' <summary>
    ''' The enum-typed values are passed to and from DevExpress enum properties by implicit
    ''' conversion, so each member must share its number with the matching DevExpress value.
    ''' </summary>
    Private _DataField As String
    Private _Caption As String
    Private _Area As enm_PAREA

    Private _SummaryType As enm_PSUMMARYTYPE

    Private _Width As Integer
    Private _MinWidth As Integer
    Private _Visible As Boolean

    Private _AllowEdit As Boolean

    Private _TotalsVisibility As enm_PTOTALSVISIBILITY
    Private _CellFormatType As enm_PFORMATTYPE
    Private _CellFormatString As String
    Private _ValueFormatType As enm_PFORMATTYPE
    Private _ValueFormatString As String

    Private _FieldEdit As enm_PEDITORS

    ''' <summary>
    ''' Read only when FieldEdit builds an editor; changing them afterwards leaves the existing
    ''' editor as it is, apart from the combo style, which EditorComboTextEditStyle also pushes to a
    ''' bound combo box.
    ''' </summary>
    Private _FieldEditType As enm_PMASKTYPE = enm_PMASKTYPE.NONE
    Private _FieldEditMask As String = ""
    Private _FieldEditTextEditStyle As enm_PEDITTEXTSTYLE = enm_PEDITTEXTSTYLE.STANDARD

    Private _BoundField As DevExpress.XtraPivotGrid.PivotGridField

    ''' <summary>
    ''' Set only by BindField and never cleared; it decides whether properties use the bound field
    ''' or only the cache.
    ''' </summary>
    Private _IsBound As Boolean = False

    Private _IsFixedWidth As Boolean = False

    Private _AllowShowBlanksFilter As Boolean = True

    ''' <summary>
    ''' Snapshot of the cached width, taken when IsFixedWidth is switched on.
    ''' </summary>
    Friend _FixedWidth As Integer = 0


    Public Property DataField() As String Implements IPFIELDInterface.DataField
        Get
            ' Once bound, the field's FieldName overwrites the cache on every read, so a DataField
            ' assigned after binding is replaced at the next read.
            If _IsBound = True Then
                _DataField = GetBoundField.FieldName
            End If
            Return _DataField

        End Get
        Set(ByVal value As String)
            _DataField = value

        End Set

    End Property
    Public Property Caption() As String Implements IPFIELDInterface.Caption
        Get
            If _IsBound = True Then
                _Caption = GetBoundField.Caption
            End If
            Return _Caption

        End Get
        Set(ByVal value As String)
            ' Any error is skipped and execution continues at the next statement: if
            ' TranslateString throws, value keeps its untrimmed input, and that becomes both the
            ' cache and the field caption.
            On Error Resume Next
            _Caption = value
            ' Unbound, the caption is stored as given, without trimming or passing through
            ' gcls_MULTILINGUA.TranslateString.
            If _IsBound = True Then
                value = gcls_MULTILINGUA.TranslateString(Trim(value))
                _Caption = value
                GetBoundField.Caption = value
            End If

        End Set

    End Property

    Public Property Area() As enm_PAREA Implements IPFIELDInterface.Area
        Get
            If _IsBound = True Then
                _Area = GetBoundField.Area
            End If
            Return _Area

        End Get
        Set(ByVal value As enm_PAREA)
            ' Cached, and also written to the bound field's area once bound.
            _Area = value
            If _IsBound = True Then
                GetBoundField.Area = value
            End If

        End Set
    End Property
    Public Property SummaryType() As enm_PSUMMARYTYPE Implements IPFIELDInterface.SummaryType
        Get
            If _IsBound = True Then
                _SummaryType = GetBoundField.SummaryType
            End If

            Return _SummaryType

        End Get
        Set(ByVal value As enm_PSUMMARYTYPE)
            _SummaryType = value
            If _IsBound = True Then
                GetBoundField.SummaryType = value
            End If
        End Set
    End Property
    Public Property Width() As Integer Implements IPFIELDInterface.Width
        Get
            If _IsBound = True Then
                _Width = GetBoundField.Width
            End If
            Return _Width

        End Get
        Set(ByVal value As Integer)
            _Width = value
            If _IsBound = True Then
                GetBoundField.Width = value
            End If

        End Set

    End Property
    Public Property MinWidth() As Integer Implements IPFIELDInterface.MinWidth
        Get
            If _IsBound = True Then
                _MinWidth = GetBoundField.MinWidth
            End If
            Return _MinWidth

        End Get
        Set(ByVal value As Integer)
            _MinWidth = value
            If _IsBound = True Then

                GetBoundField.MinWidth = value
            End If

        End Set


    End Property
    Public Property Visible() As Boolean Implements IPFIELDInterface.Visible
        Get
            If _IsBound = True Then
                _Visible = GetBoundField.Visible
            End If

            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
            If _IsBound = True Then
                GetBoundField.Visible = value
            End If
        End Set
    End Property
    Public Property AllowEdit() As Boolean Implements IPFIELDInterface.AllowEdit
        Get
            ' Unlike the properties above, this getter and those of the format and totals
            ' properties return only the cache, so a change made directly on the field is not seen
            ' here.
            Return _AllowEdit

        End Get
        Set(ByVal value As Boolean)
            _AllowEdit = value
            If _IsBound = True Then
                GetBoundField.Options.AllowEdit = value
            End If
        End Set

    End Property
    Public Property TotalsVisibility() As enm_PTOTALSVISIBILITY Implements IPFIELDInterface.TotalsVisibility
        Get
            Return _TotalsVisibility

        End Get
        Set(ByVal value As enm_PTOTALSVISIBILITY)
            _TotalsVisibility = value
            If _IsBound = True Then

                GetBoundField.TotalsVisibility = value
            End If

        End Set

    End Property
    Public Property CellFormatType() As enm_PFORMATTYPE Implements IPFIELDInterface.CellFormatType
        Get
            Return _CellFormatType

        End Get
        Set(ByVal value As enm_PFORMATTYPE)
            _CellFormatType = value
            If _IsBound = True Then
                GetBoundField.CellFormat.FormatType = value
            End If

        End Set

    End Property
    Public Property CellFormatString() As String Implements IPFIELDInterface.CellFormatString
        Get
            Return _CellFormatString
        End Get
        Set(ByVal value As String)
            _CellFormatString = value

            If _IsBound = True Then
                GetBoundField.CellFormat.FormatString = value
            End If
        End Set
    End Property


    Public Property CellTextHAlign() As enm_PHORIZALIGN Implements IPFIELDInterface.CellTextHAlign
        Get
            ' Reports only the data-cell alignment.
            Return GetBoundField.Appearance.Cell.TextOptions.HAlignment
        End Get
        Set(ByVal value As enm_PHORIZALIGN)
            ' The setter applies one alignment to ordinary, total and grand total cells and turns
            ' on UseTextOptions for each so that it takes effect over the appearance defaults.
            GetBoundField.Appearance.CellTotal.Options.UseTextOptions = True
            GetBoundField.Appearance.CellTotal.TextOptions.HAlignment = value
            GetBoundField.Appearance.CellGrandTotal.Options.UseTextOptions = True
            GetBoundField.Appearance.CellGrandTotal.TextOptions.HAlignment = value
            GetBoundField.Appearance.Cell.Options.UseTextOptions = True
            GetBoundField.Appearance.Cell.TextOptions.HAlignment = value
        End Set
    End Property

    Public Property ValueFormatType() As enm_PFORMATTYPE Implements IPFIELDInterface.ValueFormatType
        Get
            Return _ValueFormatType
        End Get
        Set(ByVal value As enm_PFORMATTYPE)
            _ValueFormatType = value

            If _IsBound = True Then
                GetBoundField.ValueFormat.FormatType = value
            End If
        End Set
    End Property


    Public Property ValueFormatString() As String Implements IPFIELDInterface.ValueFormatString
        Get
            Return _ValueFormatString
        End Get
        Set(ByVal value As String)
            _ValueFormatString = value

            If _IsBound = True Then

                GetBoundField.ValueFormat.FormatString = value
            End If
        End Set
    End Property
    Public Property FieldEditType() As enm_PMASKTYPE Implements IPFIELDInterface.FieldEditType
        Get
            Return _FieldEditType
        End Get
        Set(ByVal value As enm_PMASKTYPE)
            _FieldEditType = value

        End Set
    End Property


    Public Property FieldEditMask() As String Implements IPFIELDInterface.FieldEditMask
        Get
            Return _FieldEditMask
        End Get
        Set(ByVal value As String)
            _FieldEditMask = value

        End Set
    End Property

    Public Property EditorComboTextEditStyle() As enm_PEDITTEXTSTYLE Implements IPFIELDInterface.EditorComboTextEditStyle
        Get
            Return _FieldEditTextEditStyle
        End Get
        Set(ByVal value As enm_PEDITTEXTSTYLE)
            _FieldEditTextEditStyle = value

            If _IsBound = True Then
                ' The style is applied live only when the current editor is a combo box; otherwise
                ' it waits in the cache until FieldEdit creates one.
                If GetBoundField.FieldEdit IsNot Nothing AndAlso GetBoundField.FieldEdit.EditorTypeName = "ComboBoxEdit" Then
                    CType(GetBoundField.FieldEdit, RepositoryItemComboBox).TextEditStyle = _FieldEditTextEditStyle
                End If

            End If
        End Set
    End Property

    Public Property FieldEdit() As enm_PEDITORS Implements IPFIELDInterface.FieldEdit
        Get
            Return _FieldEdit

        End Get
        Set(ByVal value As enm_PEDITORS)
            _FieldEdit = value

            ' Unbound, the choice is only stored, and binding later does not create the editor, so
            ' FieldEdit must be assigned again after BindField.
            If _IsBound = True Then

                Dim myEditor As Object
                Select Case value
                    Case enm_PEDITORS.TEXT_EDIT
                        myEditor = New RepositoryItemTextEdit
                        If _FieldEditMask.Length > 0 Then
                            CType(myEditor, RepositoryItemTextEdit).Mask.EditMask = _FieldEditMask

                        End If
                        ' The enum is tested as a Boolean, so the mask type is applied only when
                        ' its numeric value is non-zero.
                        If _FieldEditType Then
                            CType(myEditor, RepositoryItemTextEdit).Mask.MaskType = _FieldEditType
                        End If

                    Case enm_PEDITORS.DATE_EDIT
                        myEditor = New RepositoryItemDateEdit

                    Case enm_PEDITORS.COMBOBOX_EDIT
                        myEditor = New RepositoryItemComboBox
                        CType(myEditor, RepositoryItemComboBox).TextEditStyle = _FieldEditTextEditStyle

                    Case enm_PEDITORS.SPIN_EDIT
                        myEditor = New RepositoryItemSpinEdit

                    ' Any other value falls back to a plain text editor with no mask settings.
                    Case Else
                        myEditor = New RepositoryItemTextEdit
                End Select

                ' Replaces any previous editor, so items added with EditorAddComboItem to an
                ' earlier combo box are lost when FieldEdit is set again.
                GetBoundField.FieldEdit = myEditor
            End If

        End Set
    End Property


    Public Property EditorTextHAlign() As enm_PHORIZALIGN Implements IPFIELDInterface.EditorTextHAlign
        Get
            ' Needs a bound field whose editor FieldEdit has already assigned.
            Return GetBoundField.FieldEdit.Appearance.TextOptions.HAlignment
        End Get
        Set(ByVal value As enm_PHORIZALIGN)
            GetBoundField.FieldEdit.Appearance.TextOptions.HAlignment = value
        End Set
    End Property

    Public Property AllowDragHeader() As enm_DEFBOOLEAN Implements IPFIELDInterface.AllowDragHeader
        Get
            ' The options object is cast to PivotGridFieldOptions, and the value converts by
            ' number between enm_DEFBOOLEAN and the option's own type.
            Return CType(GetBoundField.Options, PivotGridFieldOptions).AllowDrag
        End Get
        Set(value As enm_DEFBOOLEAN)
            CType(GetBoundField.Options, PivotGridFieldOptions).AllowDrag = value
        End Set
    End Property


    Public Property IsFixedWidth() As Boolean Implements IPFIELDInterface.IsFixedWidth
        Get
            Return _IsFixedWidth
        End Get
        Set(value As Boolean)
            ' Copies the cached _Width, which matches the bound width only if Width was last read
            ' or written after binding; switching it off keeps the previous _FixedWidth.
            If value Then

                _FixedWidth = _Width
            End If
            _IsFixedWidth = value
        End Set
    End Property

    Public Property AllowExpand() As enm_DEFBOOLEAN Implements IPFIELDInterface.AllowExpand
        Get
            Return CType(GetBoundField.Options, PivotGridFieldOptions).AllowExpand
        End Get
        Set(value As enm_DEFBOOLEAN)
            CType(GetBoundField.Options, PivotGridFieldOptions).AllowExpand = value
        End Set
    End Property

    Public Property EmptyValueText() As String Implements IPFIELDInterface.EmptyValueText
        Get
            Return GetBoundField.EmptyValueText
        End Get
        Set(value As String)
            GetBoundField.EmptyValueText = value
        End Set
    End Property

    Public Sub EditorAddComboItem(ByVal Value As String) Implements IPFIELDInterface.EditorAddComboItem
        ' Requires the current editor to be a combo box, that is, FieldEdit set to COMBOBOX_EDIT
        ' after binding; otherwise the CType cast throws.
        CType(GetBoundField.FieldEdit, RepositoryItemComboBox).Items.Add(Value)
    End Sub

    Public Property EditorComboNumRows() As Integer Implements IPFIELDInterface.EditorComboNumRows
        Get
            ' Same combo box requirement as EditorAddComboItem.
            Return CType(GetBoundField.FieldEdit, RepositoryItemComboBox).DropDownRows
        End Get
        Set(ByVal value As Integer)
            CType(GetBoundField.FieldEdit, RepositoryItemComboBox).DropDownRows = value
        End Set
    End Property


    Public Property SortOrder() As enm_PSORTORDER Implements IPFIELDInterface.SortOrder
        Get
            ' The sort properties have no cache and work only on a bound field.
            Return GetBoundField.SortOrder
        End Get
        Set(ByVal value As enm_PSORTORDER)
            GetBoundField.SortOrder = value
        End Set
    End Property
    Public Property SortMode() As enm_PSORTMODE Implements IPFIELDInterface.SortMode
        Get
            Return GetBoundField.SortMode
        End Get
        Set(ByVal value As enm_PSORTMODE)
            GetBoundField.SortMode = value
        End Set
    End Property
    ''' <summary>
    ''' Stored only; this class never applies it to the bound field.
    ''' </summary>
    Public Property AllowShowBlanksFilter() As Boolean Implements IPFIELDInterface.AllowShowBlanksFilter
        Get
            Return _AllowShowBlanksFilter
        End Get
        Set(ByVal value As Boolean)
            _AllowShowBlanksFilter = value

        End Set
    End Property


    Public Sub BindField(ByRef myField As PivotGridField)

        ' Keeps the reference only, so values cached before this call are not pushed to myField.
        Me._BoundField = myField
        Me._IsBound = True

    End Sub

    Friend Function GetBoundField() As PivotGridField
        Return _BoundField
    End Function

    Public Sub New()

        ' Starts both strings empty so that, unless Nothing is assigned, DataField and Caption do
        ' not return Nothing before binding.
        _DataField = ""
        _Caption = ""
    End Sub

End Class
