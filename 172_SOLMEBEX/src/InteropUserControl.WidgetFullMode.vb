' Builds the JSON text a web widget uses to draw the pivot grid in full mode: a schema object with
' size, view options, fields, column header groups, row-area header cells and a window of data
' cells. The header builders read the pivot control's internal view info, reached by reflection on
' its non-public ViewInfo property. They walk the header cells in order and keep running span
' totals per level, so a group cut by the start of the window gets a shortened span and no expand
' button. Data cells come from GetCellInfo and go through the custom display text handler, which
' raises PGRIDCustomCellDisplayText so the host can replace each text. widget_get_grid_schema
' calls the other builders and joins their output, so the result reflects PGRID_NET's layout at
' call time.
Imports System.Runtime.InteropServices
Imports VBRInterfaces
Imports NLog
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraPivotGrid.Localization
Imports System.Text

Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl

#Region " WIDGET FULL MODE"
    ''' <summary>
    ''' Returns a JSON array of column header cells for a window of last-level columns from
    ''' colInizio to colInizio + colCount, both ends included, with defaults 0 and 20. A cell is
    ''' kept when its last-level index range touches the window. A cell wholly inside is sent with
    ''' its own span, and a cell starting before the window is sent with a trimmed span. The walk
    ''' relies on GetBounds returning cells in layout order, because it stops at the first
    ''' non-last-level cell that starts past the window.
    ''' </summary>
    Private Function widget_get_column_header(Optional colInizio As Integer = 0, _
                                                 Optional colCount As Integer = 20) As String
        Dim colArea As PivotFieldsAreaViewInfo = FindChildViewInfo(PivotArea.ColumnArea)
        Dim listCols As List(Of PivotFieldsAreaCellViewInfo) = GetBounds(colArea)
        Dim pgcells As PivotGridCells = PGRID_NET.Cells
        Dim colTotCount As Int32 = pgcells.ColumnCount
        ' Moves a start beyond the column count back to the last column index.
        If colInizio > colTotCount Then colInizio = colTotCount - 1
        'aggiustamento per calcolare rowspan (parte che non viene trasmessa)
        Dim prevItemLevel As Integer = 0
        ' colCounter rises whenever a cell is not deeper than the one before it, so it counts
        ' branch starts rather than cells. The first cell counts (0 >= 0), and a child one level
        ' down does not.
        Dim colCounter As Integer = 0
        ' Maps each level to the running sum of SpanCount of every cell seen at that level or
        ' spanning it. After a cell, the entry for its level is the last-level position just past
        ' that cell. Example: level-0 cells with spans 3 and then 4 leave 7 for level 0.
        Dim case1AvoidCounter As New Dictionary(Of Integer, Integer)  'NUOVO
        Dim sbResult As New StringBuilder
        sbResult.Append("[")
        For i = 0 To listCols.Count - 1 'scorro tutte le celle dei labels in testata
            Dim cell As PivotFieldsAreaCellViewInfo = listCols(i)
            Dim cellLevel As Integer = cell.Level
            ' Entries are seeded with 0 before the += below, because reading a missing key from a
            ' Dictionary throws KeyNotFoundException.
            If Not case1AvoidCounter.ContainsKey(cellLevel) Then
                case1AvoidCounter.Item(cellLevel) = 0
            End If
            ' A cell that covers several levels (EndLevel above Level) also seeds the deeper
            ' levels it spans.
            For j = cellLevel + 1 To cell.EndLevel
                If Not case1AvoidCounter.ContainsKey(j) Then
                    case1AvoidCounter.Item(j) = 0
                End If
            Next
            If prevItemLevel >= cellLevel Then
                colCounter += 1
            End If


            ' SpanCount is the number of last-level columns under this cell, so it changes as
            ' groups are expanded or collapsed.
            Dim itemSpanCount As Integer = cell.Item.SpanCount          'esempio è legata ad expand/collapse
            case1AvoidCounter.Item(cellLevel) += itemSpanCount
            ' The span is also credited to every deeper level the cell covers, so those levels'
            ' running totals stay aligned with the columns.
            For j = cellLevel + 1 To cell.EndLevel
                case1AvoidCounter.Item(j) += itemSpanCount
            Next
            prevItemLevel = cellLevel
            ' Last-level cells are written only when exactly one data field is shown, and only
            ' inside the window. With several data fields they are left out.
            If cell.IsLastFieldLevel Then
                Dim dataLevels = PGRID_NET.GetFieldsByArea(PivotArea.DataArea)
                ' Both bounds are inclusive, so a cell ending exactly at colInizio or starting
                ' exactly at colInizio + colCount is still sent.
                If dataLevels.Count = 1 AndAlso cell.Item.MaxLastLevelIndex >= colInizio AndAlso cell.Item.MinLastLevelIndex <= colInizio + colCount Then
                    widget_log_warn("widget_get_column_header", String.Format("cell '{0}' isLastFieldLevel && singleDataItemShown", cell.DisplayText))
                    'dataLevels = 1 valore quando c'è solo 1 dato mostrato (valore della griglia, nelle header column area)
                    Dim [ColumnHeaderAreaCell] = widget_get_column_header_cell(cell, Math.Min(itemSpanCount, colCount), False)
                    sbResult.AppendFormat("{0},", [ColumnHeaderAreaCell])
                End If
            Else
                'for else (colonne con chilrend)
                Dim fine As Int64 = colInizio + colCount
                ' Past the window end nothing further can be visible, so the loop exits rather
                ' than skipping.
                If cell.Item.MinLastLevelIndex > fine Then
                    widget_log_debug("widget_get_column_header", "finito")
                    Exit For ' > fine: skippo
                End If
                ' Non-short-circuit And evaluates both bounds, which has no side effects here.
                If cell.Item.MinLastLevelIndex >= colInizio And cell.Item.MaxLastLevelIndex <= fine Then
                    'parto ed arrivo interamente nel range: mando tutto!
                    Dim [ColumnHeaderAreaCell] = widget_get_column_header_cell(cell, Math.Min(itemSpanCount, colCount), False)
                    sbResult.AppendFormat("{0},", [ColumnHeaderAreaCell])
                ElseIf cell.Item.MaxLastLevelIndex >= colInizio Then
                    'inizio e finisco fuori range o almeno una parte nel range (a dx tipicamente)
                    Dim logMsg As String = String.Format("cella parziale => livello: {0}, text: '{1}', colInizio: {2}, colCounter: {3}", cellLevel, cell.DisplayText, colInizio, colCounter)
                    widget_log_debug("widget_get_column_header", logMsg)


                    ' prevValue already includes this cell's span, so it is the last-level
                    ' position just past the cell.
                    Dim prevValue = case1AvoidCounter.Item(cellLevel)
                    Dim effectiveColSpan As Integer = itemSpanCount
                    ' The cell is treated as cut by the window start while the branch count is no
                    ' more than colInizio. A trimmed span is then sent, and the expand button is
                    ' left out because the group is only partly shown.
                    Dim avoidCollapseExpand As Boolean = (colCounter <= colInizio)
                    If avoidCollapseExpand Then
                        ' Example: colInizio 5, earlier level-0 groups spanning 3 columns, and
                        ' this group spanning 6 give prevValue 9 and a span of 9 - 5 = 4, which
                        ' covers columns 5 to 8.
                        effectiveColSpan = prevValue - colInizio
                        Dim sFix = String.Format("colspan FIXED: {0}", effectiveColSpan)
                        widget_log_warn("widget_get_column_header", sFix)
                    Else
                        Dim sMod = String.Format("colspan standard: {0}", effectiveColSpan)
                        widget_log_debug("widget_get_column_header", sMod)
                    End If

                    'se cont > col Inizio (siamo in gestione multipla)
                    Dim [ColumnHeaderAreaCell] = widget_get_column_header_cell(cell, Math.Min(effectiveColSpan, colCount), avoidCollapseExpand)
                    ' Every element is followed by a comma, and the final one is removed after the
                    ' loop.
                    sbResult.AppendFormat("{0},", [ColumnHeaderAreaCell])
                Else
                    'skippo: > fine
                    Dim s As String = String.Format("cella non inseribile: {0}", cell.DisplayText)
                    widget_log_debug("widget_get_column_header", s)

                End If
            End If
        Next
        'post: tolgo ultima virgola e chiudo parentesi (Js Array)
        If sbResult.Length > 1 Then
            ' A length above 1 means at least one element follows "[", so an empty header gives
            ' "[]".
            sbResult = sbResult.Remove(sbResult.Length - 1, 1)
        End If

        sbResult.Append("]")
        Dim r As String = sbResult.ToString
        widget_log_debug("widget_get_column_header", r)
        Return r

    End Function

    ''' <summary>
    ''' Writes one header cell as a JSON object with these keys: f is the child index, n the encoded
    ''' text, eb/ex the presence of a collapse button and the expanded state, rs the CellLevelCount,
    ''' cs the column span, t the totals count on total items, and l the level. The eb and ex keys
    ''' are left out when avoidCollapseExpand is set or the cell has no collapse button.
    ''' </summary>
    Private Function widget_get_column_header_cell(ByVal cell As PivotFieldsAreaCellViewInfo,
                                                   ByVal colSpan As Integer,
                                                   ByVal avoidCollapseExpand As Boolean) As String
        'Riga
        Dim sb As New StringBuilder
        ' The doubled brace is the format-string escape for a literal "{".
        sb.AppendFormat("{{""f"":{0},", cell.ChildIndex)    'field relativo ai dati
        sb.AppendFormat("""n"":""{0}"",", widget_html_encode(cell.DisplayText))   'label (intestazione colonna)
        'expandButton:
        If Not avoidCollapseExpand Then  'parametro max colonne alterato => devo evitare di espandere perchè ho già visualizzato gruppi parziali
            If cell.CollapsedButton IsNot Nothing Then
                sb.Append("""eb"":1,")
                sb.AppendFormat("""ex"":{0},", szBool(Not cell.IsCollapsed))
            End If
        End If

        'colSpan
        Dim cellLevelCount = cell.CellLevelCount
        ' For column headers, rs carries the number of levels the cell covers vertically.
        sb.AppendFormat("""rs"":{0},", cellLevelCount)
        sb.AppendFormat("""cs"":{0},", colSpan)
        If cell.Item.IsTotal Then
            sb.AppendFormat("""t"":{0},", cell.Item.TotalsCount)  'TVALUE: 1=> subTotale 3=>totaleGenerale
        End If
        ' The level is written last and without a trailing comma, closing the object cleanly
        ' whichever optional keys came before.
        sb.AppendFormat("""l"":{0}", cell.Level)
        sb.Append("}")
        Return sb.ToString
    End Function


    ''' <summary>
    ''' Scans the children of the grid's internal view info for the fields area matching the given
    ''' area. Returns Nothing when no child matches.
    ''' </summary>
    Private Function FindChildViewInfo(ByVal area As PivotArea) As PivotFieldsAreaViewInfo
        Dim viewInfo As PivotGridViewInfo = GetViewInfo(PGRID_NET)
        For i As Integer = 0 To viewInfo.ChildCount - 1
            Dim fieldViewInfo As PivotFieldsAreaViewInfo = CType(viewInfo.GetChild(i), PivotFieldsAreaViewInfo)
            If fieldViewInfo IsNot Nothing AndAlso fieldViewInfo.Area = area Then
                Return fieldViewInfo

            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Linear search of the column area for the cell whose ChildIndex equals rowid. Returns Nothing
    ''' when there is none.
    ''' </summary>
    Private Function FindHeaderItem(ByVal rowid As Integer) As PivotFieldsAreaCellViewInfo
        Dim colArea As PivotFieldsAreaViewInfo = FindChildViewInfo(PivotArea.ColumnArea)
        For i As Integer = 0 To colArea.ChildCount - 1
            Dim cell As PivotFieldsAreaCellViewInfo = CType(colArea.GetChild(i), PivotFieldsAreaCellViewInfo)
            If cell.ChildIndex = rowid Then
                Return cell
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as FindHeaderItem, but over the row area.
    ''' </summary>
    Private Function FindRowAreaItem(ByVal rowid As Integer) As PivotFieldsAreaCellViewInfo
        Dim rowArea As PivotFieldsAreaViewInfo = FindChildViewInfo(PivotArea.RowArea)
        For i As Integer = 0 To rowArea.ChildCount - 1
            Dim cell As PivotFieldsAreaCellViewInfo = CType(rowArea.GetChild(i), PivotFieldsAreaCellViewInfo)
            If cell.ChildIndex = rowid Then
                Return cell
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the area's child cells into a list in child order. The header builders depend on that
    ''' order for their running totals and their early exit.
    ''' </summary>
    Private Function GetBounds(ByVal fieldViewInfo As PivotFieldsAreaViewInfo) As List(Of PivotFieldsAreaCellViewInfo)
        'Ottengo un ViewInfo (per determiare cosa mostrare)
        Dim res As New List(Of PivotFieldsAreaCellViewInfo)(fieldViewInfo.ChildCount)
        For i As Integer = 0 To fieldViewInfo.ChildCount - 1
            Dim cell As PivotFieldsAreaCellViewInfo = CType(fieldViewInfo.GetChild(i), PivotFieldsAreaCellViewInfo)
            res.Add(cell)
        Next
        Return res
    End Function

    ''' <summary>
    ''' Reads the non-public instance property ViewInfo by reflection. This ties the code to the
    ''' pivot library's internal member name, and if GetProperty finds nothing, the GetValue call
    ''' throws NullReferenceException.
    ''' </summary>
    Private Shared Function GetViewInfo(ByVal pgcontrol As PivotGridControl) As PivotGridViewInfo
        Return DirectCast(pgcontrol.GetType.GetProperty("ViewInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pgcontrol, Nothing), PivotGridViewInfo)
    End Function

    ''' <summary>
    ''' Builds the whole schema object. The final part comes from widget_get_grid_dati with no key
    ''' written here, because that function writes its own "recordset" key and value.
    ''' </summary>
    Private Function widget_get_grid_schema() As String
        Dim pgcells As PivotGridCells = PGRID_NET.Cells
        Dim pgopts As PivotGridOptionsView = PGRID_NET.OptionsView

        Dim sb As New StringBuilder
        sb.Append("{")
        sb.AppendFormat("""Width"":{0},", Me.Width)
        sb.AppendFormat("""Height"":{0},", Me.Height)
        sb.AppendFormat("""RowCount"":{0},", pgcells.RowCount)
        sb.AppendFormat("""ColumnCount"":{0},", pgcells.ColumnCount)
        ' IsEditable is computed on each call from the field list.
        sb.AppendFormat("""Editable"":{0},", szBool(Me.IsEditable))
        sb.AppendFormat("""Selection"":""{0}"",", Me.GetGridSelectionMode)
        sb.AppendFormat("""ShowDataHeaders"":{0},", szBool(pgopts.ShowDataHeaders))
        sb.AppendFormat("""ShowColumnHeaders"":{0},", szBool(pgopts.ShowColumnHeaders))
        sb.AppendFormat("""ShowRowHeaders"":{0},", szBool(pgopts.ShowRowHeaders))
        sb.AppendFormat("""ShowFilterHeaders"":{0},", szBool(pgopts.ShowFilterHeaders))
        sb.AppendFormat("""Fields"":{0},", widget_get_grid_fields())

        ' Header groups and left area use their default windows, so only the first rows and
        ' columns are described.
        sb.AppendFormat("""headerGroups"":{0},", widget_get_column_header)  '25/04
        sb.AppendFormat("""LeftArea"":{0},", widget_get_column_left)
        sb.Append(widget_get_grid_dati)
        sb.Append("}")
        Dim s As String = sb.ToString
        widget_log_info("widget_get_grid_schema", s)
        Return s
    End Function

    ''' <summary>
    ''' Maps MultiSelect to the selection strings "multiple" or "single" used in the schema.
    ''' </summary>
    Private Function GetGridSelectionMode() As String
        Dim m As String = ""
        If MultiSelect Then
            m = "multiple"
        Else
            m = "single"
        End If
        Return m
    End Function

    ''' <summary>
    ''' True when at least one field in _FieldsList allows editing. An empty list gives False.
    ''' </summary>
    Public ReadOnly Property IsEditable As Boolean
        Get
            Return _FieldsList.Values.Cast(Of CLSFW_PFIELD).Any(Function(f) f.AllowEdit)
        End Get
    End Property

    ''' <summary>
    ''' Returns a JSON array of the bound pivot field's included filter values, each encoded and
    ''' quoted.
    ''' </summary>
    Private Function widget_get_column_values(ByVal colonna As CLSFW_PFIELD) As String
        Dim fieldValues As Object = DirectCast(colonna.GetBoundField, PivotGridField).FilterValues.ValuesIncluded
        Dim s As String = "["
        ' The loop converts each included filter value to String, encodes it and wraps it in
        ' quotes.
        For Each item As String In fieldValues
            s = String.Format("{0}""{1}"",", s, widget_html_encode(item))
        Next
        ' Removes the comma after the last value. With no values only "[" is present, so the
        ' result is "[]".
        If s.Length > 1 Then
            s = s.Remove(s.Length - 1, 1)
        End If
        s &= "]"
        Return s
    End Function

    ''' <summary>
    ''' Row-area counterpart of widget_get_column_header, using the same running per-level totals,
    ''' branch counting and window test over rowInizio to rowInizio + rowCount. Unlike the column
    ''' version, last-level cells get no separate treatment, and spans are capped at rowCount + 1,
    ''' the number of rows in the inclusive window.
    ''' </summary>
    Private Function widget_get_column_left(Optional rowInizio As Integer = 0, _
                                            Optional rowCount As Integer = 20) As String
        'In base a scroll: rowInizio rowCount
        Dim rowArea As PivotFieldsAreaViewInfo = FindChildViewInfo(PivotArea.RowArea)
        Dim listRows As List(Of PivotFieldsAreaCellViewInfo) = GetBounds(rowArea)
        Dim pgcells As PivotGridCells = PGRID_NET.Cells
        Dim rowTotCount As Int32 = pgcells.RowCount
        ' Moves a start beyond the row count back to the last row index.
        If rowInizio > rowTotCount Then rowInizio = rowTotCount - 1
        'aggiustamento per calcolare rowspan (parte che non viene trasmessa)
        Dim prevItemLevel As Integer = 0
        Dim rowCounter As Integer = 0
        Dim case1AvoidCounter As New Dictionary(Of Integer, Integer)
        Dim sbResult As New StringBuilder
        sbResult.Append("[")
        For i = 0 To listRows.Count - 1
            Dim cell As PivotFieldsAreaCellViewInfo = listRows(i)
            Dim cellLevel As Integer = cell.Level
            If Not case1AvoidCounter.ContainsKey(cellLevel) Then
                case1AvoidCounter.Item(cellLevel) = 0
            End If
            For j = cellLevel + 1 To cell.EndLevel
                If Not case1AvoidCounter.ContainsKey(j) Then
                    case1AvoidCounter.Item(j) = 0
                End If
            Next
            If prevItemLevel >= cellLevel Then
                ' Counts branch starts exactly as colCounter does for columns.
                rowCounter += 1
            End If

            Dim itemSpanCount As Integer = cell.Item.SpanCount
            case1AvoidCounter.Item(cellLevel) += itemSpanCount
            For j = cellLevel + 1 To cell.EndLevel
                case1AvoidCounter.Item(j) += cell.Item.SpanCount
            Next
            prevItemLevel = cellLevel
            Dim fine As Int64 = rowInizio + rowCount
            ' Rows past the window end stop the walk, relying on layout order as the column
            ' version does.
            If cell.Item.MinLastLevelIndex > fine Then
                widget_log_debug("widget_get_column_left", "finito")
                Exit For ' > fine: skippo
            End If
            If cell.Item.MinLastLevelIndex >= rowInizio And cell.Item.MaxLastLevelIndex <= fine Then
                'parto ed arrivo interamente nel range: mando tutto!
                Dim [ColumnHeaderAreaCell] = widget_get_column_left_cell(cell, Math.Min(itemSpanCount, rowCount + 1), False)
                ' Each element is followed by a comma, and the final one is removed after the
                ' loop.
                sbResult.AppendFormat("{0},", [ColumnHeaderAreaCell])
            ElseIf cell.Item.MaxLastLevelIndex >= rowInizio Then
                Dim logMsg As String = String.Format("cella parziale => livello: {0}, text: '{1}', rowInizio: {2}, rowCounter: {3}", cellLevel, cell.DisplayText, rowInizio, rowCounter)
                widget_log_debug("widget_get_column_left", logMsg)

                Dim prevValue = case1AvoidCounter.Item(cellLevel)
                Dim effectiveRowSpan As Integer = itemSpanCount
                Dim avoidCollapseExpand As Boolean = (rowCounter <= rowInizio)
                If avoidCollapseExpand Then
                    ' Same trimming as for columns. Example: rowInizio 4 and a running total of 10
                    ' for this level give a row span of 6.
                    effectiveRowSpan = prevValue - rowInizio
                    Dim sFix = String.Format("rowspan FIXED: {0}", effectiveRowSpan)
                    widget_log_warn("widget_get_column_left", sFix)
                Else
                    Dim sMod = String.Format("rowspan standard: {0}", effectiveRowSpan)
                    widget_log_debug("widget_get_column_left", sMod)
                End If


                'se cur_rowid > rowInizio
                Dim [ColumnHeaderAreaCell] = widget_get_column_left_cell(cell, Math.Min(effectiveRowSpan, rowCount + 1), avoidCollapseExpand)
                sbResult.AppendFormat("{0},", [ColumnHeaderAreaCell])
            Else
                'skippo: > fine
                Dim s As String = String.Format("cella non inseribile: {0}", cell.DisplayText)
                widget_log_debug("widget_get_column_left", s)

            End If
        Next
        'post: tolgo ultima virgola e chiudo parentesi (Js Array)
        If sbResult.Length > 1 Then
            ' Leaves "[]" when no row cell was kept.
            sbResult = sbResult.Remove(sbResult.Length - 1, 1)
        End If

        sbResult.Append("]")
        Dim r As String = sbResult.ToString
        widget_log_debug("widget_get_column_left", r)
        Return r
    End Function

    ''' <summary>
    ''' Writes a row-area cell with the same keys as a column header cell, but with the roles
    ''' swapped: rs is the passed row span and cs is the item's CellLevelCount, the width in levels.
    ''' </summary>
    Private Function widget_get_column_left_cell(ByVal cell As PivotFieldsAreaCellViewInfo,
                                                 ByVal rowSpan As Long,
                                                 ByVal avoidCollapseExpand As Boolean) As String
        'Colonna
        Dim sb As New StringBuilder
        sb.AppendFormat("{{""f"":{0},", cell.ChildIndex)    'rowID = childIndex
        sb.AppendFormat("""n"":""{0}"",", widget_html_encode(cell.DisplayText))   'label (intestazione righe)
        'expandButton:
        If Not avoidCollapseExpand Then
            If cell.CollapsedButton IsNot Nothing Then
                sb.Append("""eb"":1,")
                sb.AppendFormat("""ex"":{0},", szBool(Not cell.IsCollapsed))
            End If
        End If

        sb.AppendFormat("""rs"":{0},", rowSpan)
        sb.AppendFormat("""cs"":{0},", cell.Item.CellLevelCount)
        If cell.Item.IsTotal Then
            sb.AppendFormat("""t"":{0},", cell.Item.TotalsCount)
        End If
        sb.AppendFormat("""l"":{0}", cell.Level)
        sb.Append("}")
        Return sb.ToString
    End Function
    ' http://www.devexpress.com/Support/Center/Question/Details/T180713

    Private Function widget_is_equals(ByVal obj1 As Object, ByVal obj2 As Object) As Boolean
        ' Two Nothing values count as equal and a single Nothing as unequal. Otherwise the first
        ' object's Equals decides.
        Dim r As Boolean = False
        If obj1 Is Nothing Or obj2 Is Nothing Then
            If obj1 Is Nothing And obj2 Is Nothing Then
                r = True
            Else
                r = False
            End If
        Else
            r = obj1.Equals(obj2)
        End If
        Return r
    End Function

    ''' <summary>
    ''' Writes the "recordset" key. "m" lists "pkid" followed by each column index in the window,
    ''' and "d" holds one object per row whose "r" array starts with the row index followed by that
    ''' row's encoded cell texts. Both window ends are inclusive: with defaults and 100 rows, rows 0
    ''' to 20 give 21 entries.
    ''' </summary>
    Private Function widget_get_grid_dati(Optional rowInizio As Integer = 0,
                                          Optional colInizio As Integer = 0,
                                          Optional rowCount As Integer = 20,
                                          Optional colCount As Integer = 20) As String
        Dim pgcells As PivotGridCells = PGRID_NET.Cells
        ' Clamps the start to the last row, and to 0 when there are no rows.
        If rowInizio >= pgcells.RowCount Then rowInizio = Math.Max(pgcells.RowCount - 1, 0)
        Dim rowFine As Integer = rowInizio + rowCount
        ' With no rows the end becomes -1, so the row loop does not run and "d" stays empty.
        If rowFine >= pgcells.RowCount Then rowFine = pgcells.RowCount - 1
        Dim colFine As Integer = colInizio + colCount
        ' With no columns colFine becomes -1 and the column loops do not run.
        If colFine >= pgcells.ColumnCount Then colFine = pgcells.ColumnCount - 1
        If colInizio >= pgcells.ColumnCount Then colInizio = Math.Max(pgcells.ColumnCount - 1, 0)

        Dim sb As New StringBuilder
        sb.Append("""recordset"":{""m"":[""pkid"",")
        For c As Integer = colInizio To colFine
            sb.AppendFormat("{0},", c)
        Next
        ' Removes the comma after the last column index, or after "pkid" when there are no
        ' columns.
        sb = sb.Remove(sb.Length - 1, 1)
        sb = sb.Append("]")

        sb.Append(",""d"":[")
        For r As Integer = rowInizio To rowFine
            sb.Append("{""r"":[")
            sb.AppendFormat("{0},", r)
            For c As Integer = colInizio To colFine
                ' GetCellInfo takes the column index first, then the row index.
                Dim cellInfo As PivotCellEventArgs = pgcells.GetCellInfo(c, r)
                sb.Append("""")
                ' The text may be replaced by the host through PGRIDCustomCellDisplayText before
                ' it is encoded.
                Dim cellText As String = widget_myCustomCellDisplayTextHandler(cellInfo)
                sb.Append(widget_html_encode(cellText))
                sb.Append(""",")
            Next
            ' Removes the comma after the last cell, or after the row index when the row has no
            ' cells.
            If sb.Chars(sb.Length - 1) = ","c Then
                sb = sb.Remove(sb.Length - 1, 1)
            End If
            sb.Append("]},")
        Next
        ' Removes the comma after the last row object, if any row was written.
        If sb.Chars(sb.Length - 1) = ","c Then
            sb = sb.Remove(sb.Length - 1, 1)
        End If
        sb.Append("]}")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds the arguments for PGRIDFieldValueDisplayText and returns the text left in them after
    ''' the event. The value type is taken from the row or column side according to the field's
    ''' area, and the default text is the field value, prefixed with "Total " for totals. A Nothing
    ''' field is reported as a grand total with area -1. Before initialization it returns an empty
    ''' string and raises nothing.
    ''' </summary>
    Private Function widget_myFieldValueDisplayTextHandler(ByVal myEvent As PivotCellEventArgs, ByVal field As PivotGridField) As String
        Dim result As String = ""
        If _IsInitialized Then
            Dim args As New CLSFW_PFIELDVALUEDISPLAYEVENT_ARGS
            If field IsNot Nothing Then
                Select Case field.Area
                    Case PivotArea.RowArea
                        args.ValueType = myEvent.RowValueType
                    Case PivotArea.ColumnArea
                        args.ValueType = myEvent.ColumnValueType
                End Select
                args.DataField = field.ToString()
                args.Area = CType(field.Area, enm_PAREA)
                If args.ValueType = enm_PVALUETYPE.VALUE Then
                    ' The If picks the row field or the column field to match the area of the
                    ' field being displayed.
                    args.DisplayText = CStr(myEvent.GetFieldValue(If(field.Area = PivotArea.RowArea, myEvent.RowField, myEvent.ColumnField)))
                ElseIf args.ValueType = enm_PVALUETYPE.TOTAL Then
                    args.DisplayText = CStr("Total " & myEvent.GetFieldValue(If(field.Area = PivotArea.RowArea, myEvent.RowField, myEvent.ColumnField)))
                ElseIf args.ValueType = enm_PVALUETYPE.GRANDTOTAL Then
                    args.DisplayText = "Totale generale"
                End If
            Else
                args.DisplayText = "Totale generale"
                args.DataField = ""
                args.Area = CType(-1, enm_PAREA)
                args.ValueType = enm_PVALUETYPE.GRANDTOTAL
            End If
            RaiseEvent PGRIDFieldValueDisplayText(args)
            result = args.DisplayText
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the grid's own display text unless initialization is done. In that case it fills the
    ''' arguments with field names (empty strings where a field is missing), indexes, value and a
    ''' drill-down source, then raises PGRIDCustomCellDisplayText and takes the text the host
    ''' leaves. On any exception the error is logged and the original text is kept, since
    ''' displayText is reassigned only after the event returns.
    ''' </summary>
    Private Function widget_myCustomCellDisplayTextHandler(ByVal myEvent As PivotCellEventArgs) As String
        Dim displayText As String = myEvent.DisplayText
        If _IsInitialized Then
            Try
                Dim args As New CLSFW_PCUSTOMCELLDISPLAYEVENT_ARGS
                If myEvent.DataField IsNot Nothing Then
                    args.DataField = myEvent.DataField.FieldName
                Else
                    args.DataField = ""
                End If
                If myEvent.ColumnField Is Nothing Then
                    args.ColumnField = ""
                Else
                    args.ColumnField = myEvent.ColumnField.FieldName
                End If
                args.ColumnIndex = myEvent.ColumnIndex
                If myEvent.RowField Is Nothing Then
                    args.RowField = ""
                    args.RowFieldValue = Nothing
                Else
                    args.RowField = myEvent.RowField.FieldName
                    args.RowFieldValue = myEvent.GetFieldValue(myEvent.RowField)
                End If
                args.RowIndex = myEvent.RowIndex
                args.RowValueType = myEvent.RowValueType
                args.CellDisplayText = myEvent.DisplayText
                args.CellValue = myEvent.Value
                Dim drillDown As New CLSFW_PDRILLDOWNDATASOURCE
                ' A drill-down data source is created for every cell on every call and wrapped so
                ' the host can reach the underlying records.
                drillDown.ObjectRef = myEvent.CreateDrillDownDataSource()
                args.DrillDownDataSource = drillDown
                RaiseEvent PGRIDCustomCellDisplayText(args)
                displayText = args.CellDisplayText
            Catch ex As Exception
                widget_log_error("widget_myCustomCellDisplayTextHandler", ex)
            End Try
        End If
        Return displayText
    End Function
#End Region



End Class
