' Exposes a pivot grid to an outside host by turning its field layout into JSON text and reporting
' this control's size, position and visibility changes to `m_IWCForm`. `widget_get_grid_fields`
' collects the grid's fields area by area and writes one JSON object per field. It uses
' `widget_html_encode` to neutralise captions and combo values, `szBool` for JSON booleans and
' `toTextAlign` for alignment names. `widget_ger_row_coordinate` walks neighbouring rows of the
' first column to find a cell's place within its row group. The delegate types give each pivot
' grid event a signature that carries a `CLSFW_*` argument object.
Imports System.ComponentModel
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports System.Text
Imports DevExpress.Data

Partial Public Class InteropUserControl
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Each delegate takes a single `CLSFW_*` argument object and no sender, so handlers get
  ''' everything they need from that object.
  ''' </summary>
  Public Delegate Sub PGRIDCellClickEventHandler(myargs As CLSFW_PCELLEVENT_ARGS)
  Public Delegate Sub PGRIDCellDoubleClickEventHandler(myargs As CLSFW_PCELLEVENT_ARGS)
  Public Delegate Sub PGRIDColumnClickEventHandler(myargs As CLSFW_PCLICKFIELDS)
  Public Delegate Sub PGRIDCustomCellDisplayTextEventHandler(myargs As CLSFW_PCUSTOMCELLDISPLAYEVENT_ARGS)
  Public Delegate Sub PGRIDCustomDrawCellEventHandler(myargs As CLSFW_PDRAWCELL_ARGS)
  Public Delegate Sub PGRIDCustomDrawFieldValueEventHandler(myargs As CLSFW_PDRAWVALUE_ARGS)
  Public Delegate Sub PGRIDEditValueChangedEventHandler(myargs As CLSFW_PEDITVALUE_ARGS)
  Public Delegate Sub PGRIDFieldFilterChangedEventHandler(myargs As CLSFW_PFIELDEVENT_ARGS)
  Public Delegate Sub PGRIDFieldValueDisplayTextEventHandler(myargs As CLSFW_PFIELDVALUEDISPLAYEVENT_ARGS)
  Public Delegate Sub PGRIDFieldWidthChangedEventHandler(myargs As CLSFW_PFIELDEVENT_ARGS)
  Public Delegate Sub PGRIDLeftTopCellChangedEventHandler(myargs As CLSFW_PSCROLLEVENT_ARGS)
  Public Delegate Sub PGRIDRowClickEventHandler(myargs As CLSFW_PCLICKFIELDS)

  ''' <summary>
  ''' Returns "position/count" for `cella` within the run of adjacent rows that share its row value
  ''' type and its values for every row field up to and including `field`, scanning column 0
  ''' downward and then upward.
  ''' </summary>
  Private Function widget_ger_row_coordinate(cella As PivotCellEventArgs, field As PivotGridField) As String
    Dim x As Integer = 0, y As Integer = 0
    Dim cellaAdj As PivotCellEventArgs = PGRID_NET.Cells.GetCellInfo(0, cella.RowIndex + 1)
    ' The downward scan stops at the first row with no cell info or a different value type; `x`
    ' counts the matching rows below.
    While Not cellaAdj Is Nothing AndAlso cella.RowValueType = cellaAdj.RowValueType
      For Each d As PivotGridField In cella.GetRowFields
        If Not widget_is_equals(cella.GetFieldValue(d), cellaAdj.GetFieldValue(d)) Then
          ' `GoTo` leaves both the `For Each` and the `While` at once, as soon as a row differs on
          ' an outer or the given field.
          GoTo exit_loop_x
        End If
        If d.Index = field.Index Then
          Exit For
        End If
      Next
      x += 1 : cellaAdj = PGRID_NET.Cells.GetCellInfo(0, cella.RowIndex + 1 + x)
    End While
exit_loop_x:
    cellaAdj = PGRID_NET.Cells.GetCellInfo(0, cella.RowIndex - 1)
    ' The upward scan also checks the value of `field` itself before comparing the outer fields;
    ' `y` counts the matching rows above.
    While Not cellaAdj Is Nothing AndAlso (widget_is_equals(cella.GetFieldValue(field), cellaAdj.GetFieldValue(field)) AndAlso _
      cella.RowValueType = cellaAdj.RowValueType)
      For Each d As PivotGridField In cella.GetRowFields
        If Not widget_is_equals(cella.GetFieldValue(d), cellaAdj.GetFieldValue(d)) Then
          GoTo exit_loop_y
        End If
        If d.Index = field.Index Then
          Exit For
        End If
      Next
      y += 1 : cellaAdj = PGRID_NET.Cells.GetCellInfo(0, cella.RowIndex - (y + 1))
    End While
exit_loop_y:
    ' With 2 matching rows above and 1 below, `y` is 2 and `x` is 1, giving "3/4": the cell is
    ' third in a group of four.
    Return CStr(y + 1) & "/" & CStr(x + y + 1)
  End Function
  ''' <summary>
  ''' Builds a JSON array with one object per grid field. Each object holds the field's data field,
  ''' caption, width, alignment, index, area, visibility, sort order and flags, plus edit details
  ''' when the field can be edited.
  ''' </summary>
  Private Function widget_get_grid_fields() As String
    Dim areaViewInfo As PivotFieldsAreaViewInfo = Me.FindChildViewInfo(PivotArea.ColumnArea)
    Dim cellInfo As PivotFieldsAreaCellViewInfo
    Dim fields_width_overridden As Boolean = False
    Dim col_overridden_width As Integer = -1
    ' The scan only decides whether to log a warning, when every column area child is a field
    ' value cell. `col_overridden_width` keeps -1 here, so each width comes from the field itself.
    If areaViewInfo.ChildCount > 0 Then
      For k As Integer = 0 To areaViewInfo.ChildCount - 1
        cellInfo = CType(areaViewInfo.GetChild(k), PivotFieldsAreaCellViewInfo)
        If Not TypeOf cellInfo.Item Is DevExpress.XtraPivotGrid.Data.PivotFieldCellValueItem Then
          fields_width_overridden = True : Exit For
        End If
      Next
      If Not fields_width_overridden Then
        Dim vi As BaseViewInfo = areaViewInfo.GetChild(areaViewInfo.ChildCount - 1)
        widget_log_warn("widget_get_grid_fields", _
          String.Format("DISABLED! width overridden for ALL fields: {0}", vi.Width))
      End If
    End If
    '  Get fields
    Dim areas_order As PivotArea() = New PivotArea() {PivotArea.DataArea, PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.FilterArea}

    Dim fields As List(Of PivotGridField) = New List(Of PivotGridField)(PGRID_NET.Fields.Count)
    ' Fields are emitted with data fields first, then column, row and filter fields, which sets
    ' their order in the array.
    For Each parea As PivotArea In areas_order
      fields.AddRange(PGRID_NET.GetFieldsByArea(parea))
    Next
    Dim sb As New StringBuilder()
    sb.Append("[")

    For Each fbase As PivotGridField In fields
      ' The lookup uses `FieldName` as the key into `_FieldsList`, so each grid field needs a
      ' matching `CLSFW_PFIELD` there.
      Dim f As CLSFW_PFIELD = CType(_FieldsList.Item(fbase.FieldName), CLSFW_PFIELD)


      ' A length above 1 means at least one object follows the opening "[", so a separator is
      ' needed.
      If sb.Length > 1 Then sb.Append(",")
      sb.Append("{")
      Dim datafield As String = f.DataField
      sb.AppendFormat("""field"":""{0}"",", datafield)
      Dim caption As String = f.Caption
      If String.IsNullOrEmpty(caption) Then
        widget_log_debug("widget_get_grid_fields", _
          String.Format("field 'Caption' empty! using 'DataField' property {0}", datafield))
        caption = datafield
      End If
      ' The caption is HTML-encoded so quotes and backslashes cannot end the JSON string early.
      sb.AppendFormat("""name"":""{0}"",", widget_html_encode(caption))
      sb.AppendFormat("""width"":{0},", IIf(col_overridden_width < 0, f.Width, col_overridden_width))
      sb.AppendFormat("""align"":""{0}"",", toTextAlign(f.CellTextHAlign))
      sb.AppendFormat("""pos"":{0},", fbase.Index)
      sb.AppendFormat("""area"":{0},", CInt(f.Area))
      sb.AppendFormat("""visible"":{0},", szBool(f.Visible))
      sb.AppendFormat("""sort"":{0},", CInt(f.SortOrder))
      sb.AppendFormat("""allowExpand"":{0},", szBool(f.AllowExpand))
      ' Edit properties are written only when editing is allowed and an editor kind above zero is
      ' set; otherwise just `"allowEdit":false` appears.
      Dim can_edit As Boolean = f.AllowEdit AndAlso f.FieldEdit > 0
      sb.AppendFormat("""allowEdit"":{0},", szBool(can_edit))
      If can_edit Then
        sb.AppendFormat("""fieldEdit"":{0},", CInt(f.FieldEdit))
        sb.AppendFormat("""fieldEditType"":{0},", CInt(f.FieldEditType))
        ' A null mask becomes empty; backslashes are doubled before quotes are escaped, so the
        ' escapes added for quotes are not doubled again.
        sb.AppendFormat("""fieldEditMask"":""{0}"",", If(f.FieldEditMask, String.Empty).Replace("\", "\\").Replace("""", "\"""))
        If f.FieldEdit = enm_PEDITORS.COMBOBOX_EDIT Then
          Dim valoriArray As String = GetFieldEditComboValuesArray(f)
          sb.AppendFormat("""fieldEditValues"":{0},", valoriArray)
        End If
      End If
      sb.AppendFormat("""allowDragHeader"":{0},", szBool(f.AllowDragHeader))
      sb.AppendFormat("""isFixedWidth"":{0},", szBool(f.IsFixedWidth))
      ' This last property has no trailing comma, which keeps the object valid JSON.
      sb.AppendFormat("""isFiltered"":{0}", szBool(IsFiltered(fbase)))
      sb.Append("}")
    Next
    sb.Append("]")
    '  Return JSON
    Dim rv As String = sb.ToString()
    widget_log_debug("widget_get_grid_fields", rv)
    Return rv

  End Function

  ''' <summary>
  ''' Throws on a null or non-editable field or a missing editor. Otherwise returns the combo box
  ''' items as a JSON array of encoded strings, for example ["A","B"], or "[]" when there are no
  ''' items.
  ''' </summary>
  Private Function GetFieldEditComboValuesArray(field As CLSFW_PFIELD) As String
    If field Is Nothing Then Throw New ArgumentNullException("field")
    If Not field.AllowEdit Then Throw New ArgumentException("edit not allowed!", "field")
    Dim sb As New StringBuilder()
    sb.Append("[")
    Dim edReposItem = field.GetBoundField().FieldEdit
    If edReposItem Is Nothing Then Throw New ArgumentException("editField null but field is editable!", "field")
    ' This cast fails with an `InvalidCastException` if the bound editor is not a combo box
    ' repository item.
    Dim comboItems = CType(edReposItem, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items
    Dim i As Integer
    Dim iLast As Integer = comboItems.Count - 1
    For i = 0 To iLast
      Dim val As [String] = widget_html_encode(comboItems(i).ToString())
      ' Only the item at `iLast` gets no comma, so the array never ends with a separator.
      sb.AppendFormat("""{0}""{1}", val, IIf(i = iLast, String.Empty, ","))
    Next
    sb.Append("]")
    Return sb.ToString()
  End Function

  Private Function toTextAlign(align As enm_PHORIZALIGN) As String
    Select Case align
      ' Any value other than `NEAR` or `CENTER` maps to "right".
      Case enm_PHORIZALIGN.[NEAR] : Return "left"
      Case enm_PHORIZALIGN.CENTER : Return "center"
      Case Else : Return "right"
    End Select
  End Function

  '' ********************************************************************************************************************
  '' ********************************************************************************************************************
  ''    Private utility
  '' ********************************************************************************************************************
  '' ********************************************************************************************************************

  Friend Function widget_html_encode(str As [String]) As [String]
    ' Null input returns Nothing rather than an empty string.
    If str Is Nothing Then Return Nothing
    Dim sb As New StringBuilder
    Dim cod As Integer
    Dim html As String = String.Empty
    For Each c As Char In str
      cod = Convert.ToInt32(c)
      ' `Select Case` takes the first match, so the specific codes above win over the 32 to 127
      ' range. For example, a quote becomes "&quot;" instead of being copied.
      Select Case cod
        ' Line feeds are dropped and carriage returns become a space, so a CRLF pair turns into
        ' one space.
        Case 10 : html = String.Empty
        Case 13 : html = " "
        Case 34 : html = "&quot;"
        Case 38 : html = "&amp;"
        Case 60 : html = "&lt;"
        Case 62 : html = "&gt;"
        Case 92 : html = "&#92;"
        Case 32 To 127 : html = c
        ' Characters outside 32 to 127 become numeric entities, e.g. 'é' (233) becomes "&#233;"
        ' and tab becomes "&#9;".
        Case Else : html = String.Format("&#{0};", cod)
      End Select
      sb.Append(html)
    Next
    Return sb.ToString()
  End Function

  Private Function szBool(v As Boolean) As String
    ' `CStr` gives "True" or "False"; lowercasing gives the JSON literals true and false.
    Return StrConv(CStr(v), VbStrConv.Lowercase)
  End Function

#Region "Events to JScript"

  Private Sub PGRID_NET_FocusedCellChanged(sender As Object, e As EventArgs) Handles PGRID_NET.FocusedCellChanged
    ' Only logs the event; nothing is sent on to the host.
    widget_log_debug("PGRID_NET_FocusedCellChanged", "SCATTATO")
  End Sub


#End Region

#Region "IWidget impl"

  Private Sub InteropUserControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    ' Each handler does nothing until `m_IWCForm` is set. It then passes the names of the
    ' properties that changed, so the host can refresh just those.
    If Not (m_IWCForm Is Nothing) Then
      m_IWCForm.OnUpdateWidgetProperty(Me, "Width", "Height")
    End If
  End Sub

  Private Sub InteropUserControl_Move(sender As Object, e As EventArgs) Handles Me.Move
    If Not (m_IWCForm Is Nothing) Then
      m_IWCForm.OnUpdateWidgetProperty(Me, "Left", "Top")
    End If
  End Sub

  Private Sub InteropUserControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    If Not (m_IWCForm Is Nothing) Then
      m_IWCForm.OnUpdateWidgetProperty(Me, "Visible")
    End If
  End Sub
#End Region

  Private Sub menuToolTip_Popup(sender As Object, e As PopupEventArgs) Handles menuToolTip.Popup

  End Sub
End Class
