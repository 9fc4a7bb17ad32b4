' Handles messages from the web widget front end and the replies sent back to it for the
' DevExpress pivot grid PGRID_NET. The widget_riceve_* handlers read named values from a
' late-bound parameter object and look fields up in _FieldsList by client ID. They then change the
' grid (area, sort order, width, expansion) or raise click events. Several then call a
' widget_send_* method, which builds a JSON string by hand and passes it with a message name to
' widget_send_json. Outgoing pages are always 20 rows by 20 columns, starting from the requested
' top row and left column, and caught failures are routed through the widget_log_* wrappers onto
' NLog levels.
Option Explicit On
Imports DevExpress.XtraPivotGrid

Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Moves the dragged field (key "si") into the target area (key "tn") and then resends the
    ''' whole grid definition. The new position comes from the field the drop landed next to (key
    ''' "ti"). For example, if that field sits at AreaIndex 2, "ib" False gives 3 (after it) and
    ''' "ib" True gives 2 (taking its slot). A DBNull "ti" appends to the end of the area. If "ti"
    ''' is not found in _FieldsList, Areaindex stays at 0, the first position.
    ''' </summary>
    Private Sub widget_riceve_area_drop(ByVal parametri As Object)
        Try
            'parse parametri constanti in generale
            Dim W As Integer = CInt(parametri("sn").Value)
            Dim Z As Integer = CInt(parametri("tn").Value)
            'parse parametri variabili
            Dim K As String = CStr(parametri("si").Value)
            'Se il testo associato al rigo esiste sono in grado di 
            'identificare il mio client id
            Dim Areaindex As Integer
            If System.DBNull.Value.Equals(parametri("ti").Value) = False Then
                'se arriva un valore so cosa sto spostando
                Dim ClientID As String = CStr(parametri("ti").Value)
                Dim TROVATO As CLSFW_PFIELD = _FieldsList(ClientID)
                If TROVATO Is Nothing = False Then
                    Dim vBisLast As Boolean = CBool(parametri("ib").Value)

                    Areaindex = CType(TROVATO.GetBoundField, DevExpress.XtraPivotGrid.PivotGridFieldBase).AreaIndex

                    If vBisLast = False Then
                        Areaindex = Areaindex + 1
                    End If

                End If
            Else
                ' With no neighbour field the index equals the current field count of the target
                ' area, so three fields already there gives index 3, the end.
                Areaindex = PGRID_NET.GetFieldsByArea(CType(Z, PivotArea)).Count
            End If

            Dim TROVATO2 As CLSFW_PFIELD = _FieldsList(K)
            ' An unknown dragged field ends the handler silently, with no reply sent to the
            ' widget.
            If TROVATO2 Is Nothing Then
                Exit Sub
            End If

            Dim FLD As DevExpress.XtraPivotGrid.PivotGridField = TROVATO2.GetBoundField
            ' Area is assigned before AreaIndex because the index is interpreted within the
            ' field's new area.
            FLD.Area = CType(Z, PivotArea)
            FLD.AreaIndex = Areaindex
            ' "t" and "l" are the top row and left column the widget is showing, so the reply page
            ' matches its scroll position.
            Dim ROWS_NUM As Integer = CInt(parametri("t").Value)
            Dim COLS_NUM As Integer = CInt(parametri("l").Value)
            widget_send_definition(ROWS_NUM, COLS_NUM)

        Catch ex As Exception
            ' Any failure is only logged, so the widget receives no reply for this drop.
            widget_log_error(NameOf(widget_riceve_area_drop), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the row header with id "r" to the requested expanded state, then sends back the left
    ''' area, row count and data page.
    ''' </summary>
    Private Sub widget_riceve_row_changeexpanded(parametri As Object, expand As Boolean)
        Try
            Dim rowId As Integer = CInt(parametri("r").Value)
            widget_log_debug(NameOf(widget_riceve_row_changeexpanded), $"rowid: {rowId}, expand: {expand}")

            Dim cella As DevExpress.XtraPivotGrid.ViewInfo.PivotFieldsAreaCellViewInfo = FindRowAreaItem(rowId)
            If cella Is Nothing Then
                Throw New ArgumentOutOfRangeException($"cella '{rowId}' inesistente")
            End If

            ' ChangeExpanded toggles the state, so it is called only when the current state
            ' differs from the requested one.
            Dim espanso As Boolean = Not cella.IsCollapsed
            If expand <> espanso Then
                cella.ChangeExpanded()
            End If

            ' The cell is looked up again after the toggle, and the fresh copy is the one checked
            ' against the earlier state.
            cella = FindRowAreaItem(rowId)
            If cella Is Nothing Then
                Throw New ArgumentOutOfRangeException($"cella '{rowId}' inesistente, ma 10 righe fa c'era!")
            End If

            ' The warning also fires when the row was already in the requested state, because no
            ' toggle was made in that case.
            If espanso = Not cella.IsCollapsed Then
                widget_log_warn(NameOf(widget_riceve_row_changeexpanded), "expanded value not modified")
            End If

            Dim COLS_NUM As Integer = CInt(parametri("l").Value)
            Dim ROWS_NUM As Integer = CInt(parametri("t").Value)
            widget_send_row_changeexpanded(ROWS_NUM, COLS_NUM)
        Catch ex As Exception
            widget_log_error(NameOf(widget_riceve_row_changeexpanded), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the row handler, but for the column header with id "c". The reply carries
    ''' column count, headers, fields and data instead of the left area.
    ''' </summary>
    Private Sub widget_riceve_group_changeexpanded(ByVal parametri As Object, expand As Boolean)
        Try
            'prendi parametri relativi
            Dim colId As Integer = CInt(parametri("c").Value)

            Dim toprow As Integer = CInt(parametri("t").Value)
            Dim leftcol As Integer = CInt(parametri("l").Value)

            widget_log_debug(NameOf(widget_riceve_group_changeexpanded), $"colid: {colId}, toprow: {toprow}, leftcol: {leftcol}, expand: {expand}")

            Dim cella As DevExpress.XtraPivotGrid.ViewInfo.PivotFieldsAreaCellViewInfo = FindHeaderItem(colId)
            If cella Is Nothing Then
                Throw New ArgumentOutOfRangeException($"cella '{colId}' inesistente")
            End If
            Dim espanso As Boolean = Not cella.IsCollapsed
            If expand <> espanso Then
                cella.ChangeExpanded()
            End If

            cella = FindHeaderItem(colId)
            If cella Is Nothing Then
                Throw New ArgumentOutOfRangeException($"cella '{colId}' inesistente, ma 10 righe fa c'era!")
            End If

            If espanso = Not cella.IsCollapsed Then
                widget_log_warn(NameOf(widget_riceve_group_changeexpanded), "expanded value not modified")
            End If

            widget_send_group_changeexpanded(toprow, leftcol)
        Catch ex As Exception
            widget_log_error(NameOf(widget_riceve_group_changeexpanded), ex)
        End Try
    End Sub

    ''' <summary>
    ''' m_IWCForm must be set; widget_send_grid_schema additionally requires IsInitialized.
    ''' </summary>
    Private Sub widget_init_griglia()
        'quando in IWC viene resa visibile la griglia, 
        'la provoca ad inviare lo schema dei campi. 
        If m_IWCForm Is Nothing = False Then
            widget_send_grid_schema()
        End If
    End Sub

    ''' <summary>
    ''' Sets the sort order of the field with client ID "c" to the enum value "v". It has no Try, so
    ''' exceptions reach the caller.
    ''' </summary>
    Private Sub widget_riceve_col_order(ByVal parametri As Object)
        Dim ClientID As String = CStr(parametri("c").Value)
        Dim vOrder As enm_PSORTORDER = CType(CInt(parametri("v").Value), enm_PSORTORDER)

        Dim _FIELD As CLSFW_PFIELD = _FieldsList(ClientID)
        ' Requesting the current order logs a warning and returns without sending anything to the
        ' widget.
        If _FIELD.SortOrder = vOrder Then
            widget_log_warn(NameOf(widget_riceve_col_order), "campo ordinato come richiesto")
            Return
        End If
        _FIELD.SortOrder = vOrder

        ' Only column-area fields (or an Area of 0) trigger a full definition resend. Fields in
        ' other areas get the new order with no message back.
        Select Case _FIELD.Area
            Case enm_PAREA.COLUMNAREA, 0
                Dim ROWS_NUM As Integer = CInt(parametri("t").Value)
                Dim COLS_NUM As Integer = CInt(parametri("l").Value)
                widget_send_definition(ROWS_NUM, COLS_NUM)
        End Select

    End Sub

    ''' <summary>
    ''' ridimensiona la colonna indicata.
    ''' </summary>
    Private Sub widget_riceve_resizecol(parametri As Object)
        ' The keys here are upper-case "C" and "W", unlike the lower-case keys used by the other
        ' handlers.
        Try
            Dim fieldId As String = CStr(parametri("C").Value)
            Dim newWidth As Integer = CInt(parametri("W").Value)

            widget_log_info(NameOf(widget_riceve_resizecol), $"fieldId:{fieldId} - newWidth:{newWidth}")

            Dim objfield As CLSFW_PFIELD = _FieldsList(fieldId)
            If objfield Is Nothing Then
                Throw New ArgumentOutOfRangeException($"FieldName inesistente: {fieldId}")
            End If

            ' Fixed-width fields keep their width; the request is logged and dropped.
            If objfield.IsFixedWidth Then
                widget_log_warn(NameOf(widget_riceve_resizecol), $"ignorato: '{fieldId}' ha FixedWidth")
                Return
            End If

            objfield.Width = newWidth
            ' LayoutChanged redraws the grid with the new width. Nothing is sent back to the
            ' widget.
            PGRID_NET.LayoutChanged()
        Catch ex As Exception
            widget_log_error(NameOf(widget_riceve_resizecol), ex)
        End Try

    End Sub

    'genera l'evento di click sulla cella indicata
    Private Sub widget_riceve_cell_click(rowId As Integer, colId As Integer)
        widget_log_debug("widget_riceve_rowclick", $"riga:{rowId} -  colonna:{colId}")

        ' widget_get_cella takes the column first, and it throws for an unknown cell; this method
        ' has no Try, so that exception reaches the caller.
        Dim evargs = widget_get_cella(colId, rowId)

        ' The event arguments are marked focused as if the user had clicked the cell in the grid
        ' itself.
        evargs.Focused = True

        RaiseEvent PGRIDCellClick(evargs)
    End Sub

    'genera l'evento di doppio click sulla cella indicata
    Private Sub widget_riceve_cell_dblclick(rowId As Integer, colId As Integer)
        widget_log_debug(NameOf(widget_riceve_cell_dblclick), $"riga:{rowId} -  colonna:{colId}")
        Dim evargs = widget_get_cella(colId, rowId)

        evargs.Focused = True

        RaiseEvent PGRIDCellDoubleClick(evargs)
    End Sub

    ''' <summary>
    ''' Searches the column, row and filter areas in that order for a field named fieldName, and
    ''' forwards a click to HandleAreaClickEvent with the area and the field's position within it.
    ''' The data area is not searched, and the first match wins.
    ''' </summary>
    Private Sub widget_riceve_field_click(rowId As Integer, fieldName As String)
        If String.IsNullOrEmpty(fieldName) Then Throw New ArgumentNullException(NameOf(fieldName))
        widget_log_debug(NameOf(widget_riceve_field_click), $"riga:{rowId} -  field:{fieldName}")

        Dim idx As Integer = 0
        For Each area_ite In {PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.FilterArea}
            'itero sui possibili aree...
            Dim fieldse_in_area = PGRID_NET.GetFieldsByArea(area_ite)

            'itero sui campi nell'area...
            idx = 0
            For Each fil_ite In fieldse_in_area
                If String.Equals(fieldName, fil_ite.FieldName) Then
                    'trovato field...
                    widget_log_debug(NameOf(widget_riceve_field_click), "generazione evento click...")
                    HandleAreaClickEvent(fil_ite.Area, rowId, idx)

                    widget_log_debug(NameOf(widget_riceve_field_click), "evento click generato!")
                    Return
                End If
                idx += 1
            Next
        Next

        widget_log_warn(NameOf(widget_riceve_field_click), "nessun field trovato")
    End Sub

    ''' <summary>
    ''' Builds CLSFW_PCELLEVENT_ARGS from the cell at (colId, rowId). Missing data, column or row
    ''' fields become empty strings rather than Nothing. With allData True it also collects
    ''' name/value pairs for every row field and every column field of the cell. A new drill-down
    ''' data source is created on each call.
    ''' </summary>
    Private Function widget_get_cella(colId As Integer, rowId As Integer, Optional allData As Boolean = True) As CLSFW_PCELLEVENT_ARGS
        Dim cell = PGRID_NET.Cells.GetCellInfo(colId, rowId)

        ' An unknown coordinate is both logged and thrown, so callers must handle
        ' ArgumentOutOfRangeException.
        If cell Is Nothing Then
            Dim msg As String = $"cella 'colId={colId}-rowId{rowId}' non trovata"
            widget_log_warn(NameOf(widget_get_cella), msg)
            Throw New ArgumentOutOfRangeException(msg)

        End If

        Dim out As New CLSFW_PCELLEVENT_ARGS
        out.ObjectRef = cell
        out.ObjectRefClass = cell
        out.ControlRef = PGRID_NET

        If cell.DataField Is Nothing = False Then
            out.DataField = CType(cell.DataField, DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName
        Else
            out.DataField = ""
        End If
        If cell.ColumnField Is Nothing Then
            out.ColumnField = ""
            out.ColumnFieldValue = ""
        Else
            out.ColumnField = CType(cell.ColumnField, DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName
            ' IIf evaluates both branches, so GetFieldValue is called twice here; a Nothing value
            ' is replaced by an empty string.
            out.ColumnFieldValue = IIf(cell.GetFieldValue(cell.ColumnField) Is Nothing, "", cell.GetFieldValue(cell.ColumnField))
        End If
        out.ColumnIndex = cell.ColumnIndex
        If cell.RowField Is Nothing Then
            out.RowField = ""
            out.RowFieldValue = ""
        Else
            out.RowField = CType(cell.RowField, DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName
            out.RowFieldValue = IIf(cell.GetFieldValue(cell.RowField) Is Nothing, "", cell.GetFieldValue(cell.RowField))
        End If
        out.RowIndex = cell.RowIndex
        out.RowValueType = cell.RowValueType
        out.CellDisplayText = cell.DisplayText
        out.CellValue = cell.Value


        Dim drill As New CLSFW_PDRILLDOWNDATASOURCE
        drill.ObjectRef = cell.CreateDrillDownDataSource
        out.DrillDownDataSource = drill

        If allData Then
            Dim wClickedFields As New CLSFW_PCLICKFIELDS
            For idx = 0 To cell.GetRowFields().Length - 1
                wClickedFields.AddItem(CType(cell.GetRowFields()(idx), DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName, cell.GetFieldValue(cell.GetRowFields()(idx)))
            Next
            out.AllRowFieldValues = wClickedFields

            Dim wClickedFields2 As New CLSFW_PCLICKFIELDS
            For idx = 0 To cell.GetColumnFields().Length - 1
                wClickedFields2.AddItem(CType(cell.GetColumnFields()(idx), DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName, cell.GetFieldValue(cell.GetColumnFields()(idx)))
            Next
            out.AllColumnFieldValues = wClickedFields2
        End If


        Return out
    End Function

    '******************************************************
    'Questi metodi sono usati dalla classe per eseguire logging.
    Private Sub widget_log_trace(origine As String, testo As String)
        widget_log(origine, testo, NLog.LogLevel.Trace)
    End Sub
    Private Sub widget_log_debug(origine As String, testo As String)
        widget_log(origine, testo, NLog.LogLevel.Debug)
    End Sub
    Private Sub widget_log_info(origine As String, testo As String)
        widget_log(origine, testo, NLog.LogLevel.Info)
    End Sub
    Private Sub widget_log_warn(origine As String, testo As String)
        widget_log(origine, testo, NLog.LogLevel.Warn)
    End Sub
    Private Sub widget_log_error(origine As String, errore As Exception)
        ' Exceptions are flattened into one Error-level text holding the message followed by the
        ' stack trace.
        widget_log_error(origine, $"{errore.Message}, stack {errore.StackTrace.ToString}")
    End Sub
    Private Sub widget_log_error(origine As String, errore As String)
        widget_log(origine, errore, NLog.LogLevel.Error)
    End Sub

    Private Sub widget_send_grid_schema()
        ' The schema is not sent before the control is initialized.
        If Me.IsInitialized = False Then
            Return
        End If
        widget_log_debug(NameOf(widget_send_grid_schema), "chiamato")
        widget_send_json("initialize", widget_get_grid_schema)
    End Sub

    Private Sub widget_clear_grid_schema()
        ' The clear message is sent only while the control is not initialized, with an empty JSON
        ' object as payload.
        If Me.IsInitialized = True Then
            Return
        End If
        widget_log_debug(NameOf(widget_clear_grid_schema), "chiamato")
        widget_send_json("clear", "{}")
    End Sub

    Private Sub widget_send_refresh_dati()
        widget_log_debug(NameOf(widget_send_refresh_dati), "chiamato")
        ' Sends the first page, starting at row 0 and column 0.
        widget_send_dati(0, 0)
    End Sub

    'manda i dati esposti:
    'viene presa come base la pagina che inizia dal toprow+leftcol
    Private Sub widget_send_dati(Optional toprow As Integer = 0, Optional leftcol As Integer = 0)
        widget_log_debug(NameOf(widget_send_dati), "chiamato")
        ' widget_get_grid_dati returns JSON properties without enclosing braces, so they are
        ' wrapped here. The same text is spliced between other properties in the methods below.
        widget_send_json("new", "{" & widget_get_grid_dati(toprow, leftcol, 20, 20) & "}")
    End Sub

    ''' <summary>
    ''' Sends the full "rigenera" message: row and column counts, scroll origin, column headers,
    ''' data page, field list and left row area, each page 20 wide.
    ''' </summary>
    Private Sub widget_send_definition(toprow As Integer, leftcol As Integer)
        widget_log_debug(NameOf(widget_send_definition), "chiamato")
        'manda (definition)
        '-change order col
        '-drop col

        Dim msgLC As String = $"TODO! LeftTopCoord: {Me.PGRID_NET.LeftTopCoord.ToString}"

        ' The LeftTopCoord text is only written to the trace log and is not part of the message.
        widget_log_trace(NameOf(widget_send_definition), msgLC)

        Dim sb As New System.Text.StringBuilder
        ' In AppendFormat a doubled brace writes one literal brace, so this line opens the JSON
        ' object and the last one closes it. For example, 150 rows gives {"RowCount":150,.
        sb.AppendFormat("{{""RowCount"":{0},", PGRID_NET.Cells.RowCount)
        sb.AppendFormat("""ColumnCount"":{0},", PGRID_NET.Cells.ColumnCount)
        sb.AppendFormat("""TopRow"":{0},", toprow)
        sb.AppendFormat("""LeftColumn"":{0},", leftcol)
        sb.AppendFormat("""headerGroups"":{0},", widget_get_column_header(leftcol, 20))
        sb.AppendFormat("{0},", widget_get_grid_dati(toprow, leftcol, 20, 20))
        sb.AppendFormat("""headerGroups"":{0},", widget_get_column_header(leftcol, 20))
        sb.AppendFormat("""Fields"":{0},", widget_get_grid_fields())
        sb.AppendFormat("""LeftArea"":{0}}}", widget_get_column_left(toprow, 20))
        Dim jso As String = sb.ToString

        widget_send_json("rigenera", jso)
    End Sub

    Private Sub widget_send_row_changeexpanded(toprow As Integer, leftcol As Integer)
        widget_log_debug(NameOf(widget_send_row_changeexpanded), "chiamato")
        Dim sb As New System.Text.StringBuilder
        sb.Append("{")
        ' Row expansion changes only the row headers and the row count, so column headers and
        ' fields are not resent.
        sb.AppendFormat("""LeftArea"":{0},", widget_get_column_left(toprow, 20))

        sb.AppendFormat("""RowCount"":{0},", PGRID_NET.Cells.RowCount)
        sb.Append(widget_get_grid_dati(toprow, leftcol, 20, 20))
        sb.Append("}")
        widget_send_json("row_changeexpanded", sb.ToString)
    End Sub

    Private Sub widget_send_group_changeexpanded(toprow As Integer, leftcol As Integer)
        widget_log_debug(NameOf(widget_send_group_changeexpanded), "chiamato")
        Dim sb As New System.Text.StringBuilder
        sb.Append("{")

        ' Column expansion changes headers, column count and field layout, so the left row area is
        ' not resent.
        sb.AppendFormat("""ColumnCount"":{0},", PGRID_NET.Cells.ColumnCount)
        sb.AppendFormat("""headerGroups"":{0},", widget_get_column_header(leftcol, 20))
        sb.AppendFormat("""Fields"":{0},", widget_get_grid_fields())
        sb.Append(widget_get_grid_dati(toprow, leftcol, 20, 20))

        sb.Append("}")
        widget_send_json("group_changeexpanded", sb.ToString)
    End Sub

#Region "Popolamento"
    ''' <summary>
    ''' Parses a fixed scroll request (rows from 0 for 20, columns from 1 for 6) with JSonParse and
    ''' feeds it to widget_riceve_scroll as if it came from the widget. It then builds the left
    ''' area, discarding the result.
    ''' </summary>
    Private Sub widget_TEST()
        Const TESTA_SCANDS As String = "{""uncached"":{""start"":0,""count"":20},""cols"":{""start"":1,""count"":6}}"
        Dim TEST As Object = (New IgxWCGlobal.VBRGlobal).JSonParse(TESTA_SCANDS)
        Me.widget_riceve_scroll(TEST)
        widget_get_column_left(0, 20)
    End Sub
#End Region


End Class
