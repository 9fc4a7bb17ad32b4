' Handles messages from the VBR widget host for the pivot grid control. OnMessage routes each
' numeric event id to a mouse, click, double-click or command handler, and widget_riceve_command
' then routes command strings to grid operations. Parameters are keyed objects read late-bound as
' Item(key).Value, and replies go back as JSON text through widget_send_json. InspectContextMenu
' numbers context-menu items depth-first and TriggerContextMenu finds them by the same numbering,
' so the two must stay in step. Client edits are written into the pivot data, raised through
' PGRIDEditValueChanged, and then the visible data is sent again.
Imports System.Runtime.InteropServices
Imports Microsoft.InteropFormTools
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.PivotGrid.Criteria
Imports System.Text
Imports VBRic.Messaging.HTML

Partial Public Class InteropUserControl
    Inherits UserControl
    Implements _InteropUserControl
    Implements VBRInterfaces.Widget

#Region "VBRWidget"
    ''' <summary>
    ''' Entry point for widget events: 10 is mouse, 14 is click, 15 is double-click and 100 is a
    ''' command. Any other id is only logged. Exceptions are logged and rethrown to the caller,
    ''' whereas widget_riceve_command swallows its own errors.
    ''' </summary>
    Private Sub OnMessage(eventId As Short, Optional ByVal args As Object = Nothing) Implements VBRInterfaces.IWidget.OnMessage
        Try
            Me.widget_log_debug("OnMessage", $"evento con id {eventId}- parametri")

            Select Case eventId
                Case 10
                    'evento del mouse
                    Me.widget_riceve_mouse(args)
                Case 14
                    'clic su una cella o su un campo
                    Dim riga = CType(args("r").Value, Integer)
                    Dim colonna = DirectCast(args("c").Value, String)


                    Dim colIndex As Integer
                    If Integer.TryParse(colonna, colIndex) Then
                        Me.widget_riceve_cell_click(riga, colIndex)
                    Else
                        Me.widget_riceve_field_click(riga, colonna)
                    End If

                Case 15
                    'doppio clic su un oggetto
                    Dim riga = CType(args("r").Value, Integer)
                    ' A double-click acts only on a numeric column; a field-name column is logged
                    ' and dropped.
                    Dim colonna As Integer
                    If Integer.TryParse(DirectCast(args("c").Value, String), colonna) Then
                        Me.widget_riceve_cell_dblclick(riga, colonna)
                    Else
                        Me.widget_log_debug("OnMessage", "dblclick event ignored")
                    End If


                Case 100
                    'esecuzione di un comando
                    Me.widget_riceve_command(CStr(args("c").Value), args("p").Value)
                Case Else
                    Me.widget_log_info($"OnMessage '{eventId}'", "EVENTO non trattato")
            End Select

        Catch ex As Exception
            Me.widget_log_error("OnMessage FAILURE!", ex)
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Matches the command name against fixed literals whose casing varies ("Scroll", "DataNeed"
    ''' next to lowercase names). Unknown commands and handler errors are only logged, so the host
    ''' never sees an exception from here.
    ''' </summary>
    Private Sub widget_riceve_command(comando As String, parametri As Object)
        Me.widget_log_debug("widget_riceve_command", comando)
        Try
            Select Case comando
                Case "initialize"
                    Me.widget_send_grid_schema()
                Case "resizecol"
                    Me.widget_riceve_resizecol(parametri)
                Case "Scroll"
                    Me.widget_riceve_scroll(parametri)
                Case "DataNeed"
                    Me.widget_riceve_data_need(parametri)
                Case "order"
                    Me.widget_riceve_col_order(parametri)
                Case "area_drop"
                    Me.widget_riceve_area_drop(parametri)
                Case "rowexpand"
                    ' Rows and groups each share one handler, with the Boolean choosing expand
                    ' (True) or collapse (False).
                    Me.widget_riceve_row_changeexpanded(parametri, True)
                Case "rowcollapse"
                    Me.widget_riceve_row_changeexpanded(parametri, False)
                Case "groupexpand"
                    Me.widget_riceve_group_changeexpanded(parametri, True)
                Case "groupcollapse"
                    Me.widget_riceve_group_changeexpanded(parametri, False)
                Case "setgridfilter"
                    Me.widget_riceve_filter(parametri)
                Case "setgridlayout"
                    Me.widget_riceve_layout(parametri)
                Case "endEdit"
                    Me.widget_riceve_edit(parametri)
                Case Else
                    Me.widget_log_debug($"widget_riceve_command '{comando}'", "comando non trattato")
            End Select

        Catch ex As Exception
            Me.widget_log_error("widget_riceve_command errore:", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Call with args: [colid]/[rowid]/[value]/[t]/[l] riceve il comando endEdit
    ''' </summary>
    ''' <param name="parametri">[colid]/[rowid]/[value]/[t]/[l]</param>
    ''' <remarks></remarks>
    Private Sub widget_riceve_edit(parametri As Object)
        Try

            'estrae i parametri
            Dim dataColumn As Integer = parametri.Item("colid").Value
            Dim dataRow As Integer = parametri.Item("rowid").Value
            Me.widget_log_debug("widget_riceve_edit", $"colid: {dataColumn}, rowid: {dataRow}")

            Dim valore As Object = parametri.Item("value").Value

            Me.widget_log_debug("widget_riceve_edit", $"valore specificato: {valore}")

            'recupera il dato precedente
            Dim cellArgs As PivotCellEventArgs = PGRID_NET.Cells.GetCellInfo(dataColumn, dataRow)

            'recupera il campo
            Dim dataField As PivotGridField = cellArgs.DataField
            ' Field metadata is looked up by the pivot field's FieldName, so every data field that
            ' can be edited must have an entry in _FieldsList.
            Dim dati As CLSFW_PFIELD = Me._FieldsList(dataField.FieldName)

            Me.widget_log_debug("widget_riceve_edit", $"DataField: {dati.DataField}, ")

            'decodifica
            If dati.FieldEdit = enm_PEDITORS.COMBOBOX_EDIT Then
                Dim cb As RepositoryItemComboBox = dataField.FieldEdit
                valore = cb.Items(valore)
                Me.widget_log_debug("widget_riceve_edit", $"valore decodificato: {valore}")
            End If

            Dim source As PivotDrillDownDataSource
            source = cellArgs.CreateDrillDownDataSource()
            ' Writes the new value into the first underlying record behind the cell. This happens
            ' before the event is raised, so handlers see data that has already changed.
            source.SetValue(0, dataField, valore)

            'genera l'evento
            Try

                ' CellViewInfo is not public on PivotCellEventArgs, so it is read by reflection. A
                ' throw here, or in any later step, is rethrown to the outer catch, so the grid is
                ' not refreshed or resent.
                Dim cell As DevExpress.XtraPivotGrid.ViewInfo.PivotCellViewInfo = cellArgs.[GetType]().GetProperty("CellViewInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(cellArgs, Nothing)
                ' A new, unattached TextEdit is supplied only because EditValueChangedEventArgs
                ' requires an editor instance.
                Dim check As New TextEdit

                Dim args As New EditValueChangedEventArgs(cell, check)
                Dim argsFW As New CLSFW_PEDITVALUE_ARGS
                argsFW.ObjectRef = args


                Dim fvItem = cell.DataField

                If fvItem IsNot Nothing Then
                    ' Missing data, column or row fields are reported as empty strings, and a
                    ' missing row field also gives a null RowFieldValue.
                    argsFW.DataField = fvItem.FieldName.ToString()
                Else
                    argsFW.DataField = String.Empty
                End If


                Dim fcItem = cell.ColumnField
                If fcItem IsNot Nothing Then
                    argsFW.ColumnField = fcItem.FieldName
                Else
                    argsFW.ColumnField = String.Empty
                End If

                Dim frItem = cell.RowField
                If frItem Is Nothing Then
                    argsFW.RowField = String.Empty
                    argsFW.RowFieldValue = Nothing
                Else
                    argsFW.RowField = frItem.FieldName
                    argsFW.RowFieldValue = cell.GetFieldValue(frItem)
                End If

                argsFW.RowFieldIndex = cell.RowFieldIndex
                argsFW.ColumnFieldIndex = cell.ColumnFieldIndex


                Dim value As String
                ' A null value is sent as an empty string, and EditorText and EditValue both carry
                ' the same string form.
                value = If(valore Is Nothing, String.Empty, valore.ToString())
                argsFW.EditorText = value
                argsFW.EditValue = value

                Dim sourceFW As New CLSFW_PDRILLDOWNDATASOURCE
                sourceFW.ObjectRef = source
                argsFW.DrillDownDataSource = sourceFW

                RaiseEvent PGRIDEditValueChanged(argsFW)
            Catch ex As Exception
                Me.widget_log_error("widget_riceve_edit", "widget_myEditValueChangedHandler fallito")
                Throw
            End Try
            Me.widget_log_debug("widget_riceve_edit", "widget_myEditValueChangedHandler generato")

            'aggiorna tutto il grid
            Me.PGRID_NET.RefreshData()

            'recupera il valore aggiornato
            If cellArgs.Value Is Nothing Then
                Me.widget_log_debug("widget_riceve_edit", "valore aggiornato: null")
            Else
                valore = cellArgs.Value
                Me.widget_log_debug("widget_riceve_edit", $"valore aggiornato: {valore}")
            End If

            'ricostruisce i dati sul client
            Dim TopRowIndex As Integer = parametri("t").Value
            Dim topColIndex As Integer = parametri("l").Value
            Me.widget_log_debug("widget_riceve_edit", $"toprow: {TopRowIndex}, leftcol: {topColIndex}")
            Me.widget_send_dati(TopRowIndex, topColIndex)

        Catch ex As Exception
            'logging
            Me.widget_log_error("widget_riceve_edit", ex)
        End Try
    End Sub


    ''' <summary>
    ''' click mouse
    ''' </summary>
    ''' <param name="parametri"></param>
    ''' <remarks></remarks>
    Private Sub widget_riceve_mouse(parametri As Object)
        Try
            'recupera il pulsante
            Dim button As Integer = parametri.Item("button").Value
            ' Only button 2 opens the context-menu path; every other button value is logged as
            ' ignored.
            If button = 2 Then
                'menu contestuale

                'elabora eventi
                Me.widget_handle_context_menu(parametri)

            Else
                Me.widget_log_warn("widget_riceve_mouse", "evento mouse ignorato")
            End If

        Catch ex As Exception
            Me.widget_log_error("widget_riceve_mouse", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Receives a 1-based index chosen on the client and finds the matching menu item by the same
    ''' depth-first numbering that InspectContextMenu produced. Items with sub-items are not
    ''' clickable. After a click the menu is closed with reason ItemClicked.
    ''' </summary>
    Private Sub widget_handle_context_menu_click(itemIndex As Integer)
        Me.widget_log_debug("widget_handle_context_menu_click", $"itemIndex: {itemIndex}")
        Dim itemTrigger As ToolStripMenuItem = Nothing
        TriggerContextMenu(Me.ContextMenuStrip1.Items, itemIndex, 0, itemTrigger)
        If itemTrigger Is Nothing Then
            'errore => nothing
            Me.widget_log_warn("widget_handle_context_menu_click", $"item {itemIndex} not found")
        ElseIf itemTrigger.DropDownItems.Count > 0 Then
            'se ha delle sottovoci => nothing
            Me.widget_log_warn("widget_handle_context_menu_click", $"item {itemIndex} is a collection => click ignored")
        Else
            'esegue
            Me.widget_log_info("widget_handle_context_menu_click", $"itemIndex: {itemIndex} => triggering item '{itemTrigger.Text}'")
            itemTrigger.PerformClick() 'trigger
            ContextMenuStrip1.Close(ToolStripDropDownCloseReason.ItemClicked)
        End If
    End Sub

    ''' <summary>
    ''' trigger con incremento dell'indice
    ''' </summary>
    ''' <param name="items"></param>
    ''' <param name="itemIndex">indice dell'elemento da triggerare</param>
    ''' <param name="counter"></param>
    ''' <param name="found">nothing in caso di errore (itemIndex &lt; 0 oppure &gt; counter)</param>
    ''' <remarks></remarks>
    Private Sub TriggerContextMenu(items As ToolStripItemCollection, itemIndex As Integer, ByRef counter As Integer, ByRef found As ToolStripMenuItem)
        ' Walks only available ToolStripMenuItem entries, depth-first, with the same filter as
        ' InspectContextMenu so the indices agree. The counter is incremented before the
        ' comparison, so numbering starts at 1, and an itemIndex of 0 or less never matches. The
        ' walk does not stop at a match, and since each number is unique at most one item is
        ' found.
        For Each ts As ToolStripMenuItem In (From i In items.OfType(Of ToolStripMenuItem)()
                                             Where i.Available)
            counter += 1
            If counter = itemIndex Then
                found = ts
            End If
            TriggerContextMenu(ts.DropDownItems, itemIndex, counter, found)
        Next
    End Sub

    ''' <summary>
    ''' indicizzazione progressiva delle voci di menu context
    ''' </summary>
    ''' <param name="items"></param>
    ''' <param name="list"></param>
    ''' <param name="counter">numero incrementale univoco</param>
    ''' <param name="owner"></param>
    ''' <remarks></remarks>
    Private Sub InspectContextMenu(items As ToolStripItemCollection, ByRef list As IList(Of String), ByRef counter As Integer, owner As Integer)
        ' Builds one JSON object per available menu item, parents before their children. Top-level
        ' items (owner 0) carry no Parent. For example, [Copy, Export[Excel, PDF]] gives Copy=1,
        ' Export=2, Excel=3 with Parent 2, and PDF=4 with Parent 2.
        For Each ts As ToolStripMenuItem In (From i In items.OfType(Of ToolStripMenuItem)()
                                             Where i.Available)
            Dim sb As StringBuilder = New StringBuilder
            sb.Append("{")
            sb.AppendFormat("""Caption"":""{0}"",", Me.widget_html_encode(ts.Text))
            If owner <> 0 Then
                sb.AppendFormat("""Parent"":""{0}"",", owner)
            End If
            counter += 1
            ' Index and Parent are written as quoted strings, not JSON numbers.
            sb.AppendFormat("""Index"":""{0}""", counter)
            sb.Append("}")
            list.Add(sb.ToString())
            ' The item's own number becomes the owner of its sub-items, which links child to
            ' parent.
            InspectContextMenu(ts.DropDownItems, list, counter, counter)
        Next
    End Sub

    Private Sub widget_riceve_data_need(parametri As Object)
        Try
            ' A Nothing entry for "uncached" means the client gave no cell range, so nothing is
            ' computed or sent.
            If parametri.Item("uncached") Is Nothing Then
                'viene richiesto un ricalcolo senza specificare gli indici del grid, non ha senso
                Me.widget_log_info("widget_riceve_row_scroll", "uncached non presenti")
            Else
                'aggiorna gli indici e righe di pgridColumns
                Dim uncache As Uncached
                ' Uncached.Create reads the requested start row, start column, row count and
                ' column count from the same parameter object.
                uncache = Uncached.Create(parametri)

                'riceve il codice univoco della richiesta e lo deve far rimandare indietro
                Dim reqid As String = parametri.Item("reqid").Value

                'recupera i dati necessari alle celle passate nell'oggetto uncached
                Dim objGridDati As String = Me.widget_get_grid_dati(uncache.RowStart, uncache.ColStart, uncache.RowCount, uncache.ColCount)
                'rimanda indietro i dati
                widget_send_json("rows_load", String.Format("{{""reqid"":""{0}"",{1}}}", reqid, objGridDati))
            End If
        Catch ex As Exception
            'logging
            Me.widget_log_error("widget_riceve_row_scroll errore:", ex)

        End Try
    End Sub


    Private Sub widget_riceve_scroll(parametri As Object)
        Try
            If parametri.Item("uncached") Is Nothing Then
                'viene richiesto un ricalcolo senza specificare gli indici del grid, non ha senso
                Me.widget_log_info("widget_riceve_row_scroll", "uncached non presenti")
            Else

                Dim type As Integer
                Try
                    ' If "type" is missing the read throws, and the catch below defaults it to 2.
                    type = parametri.Item("type").Value
                Catch ex As Exception
                    'valore non ricevuto
                    Me.widget_log_info("widget_riceve_scroll", "type scrolling non definito")
                    ' 0 sends only the left row area, 1 sends only the header, and 2 sends both.
                    type = 2 'default: sia righe che colonne
                End Try

                'aggiorna gli indici e righe di pgridColumns
                Dim uncache As Uncached
                uncache = Uncached.Create(parametri)

                ' Point is (x, y), so the column index goes first. This moves the grid's visible
                ' top-left cell to the client's scroll position.
                PGRID_NET.Cells.LeftTopCell = New Point(uncache.ColStart, uncache.RowStart)


                Dim sb As New StringBuilder
                sb.Append("{")
                sb.AppendFormat("""type"":{0}", type)
                ' The output looks like
                ' {"type":2,"LeftArea":...,"headerGroups":...,"ColumnStart":"...","ColumnCount":n},
                ' with members left out according to type.
                If type = 0 Or type = 2 Then
                    'left column
                    Dim rows As String = Me.widget_get_column_left(uncache.RowStart, uncache.RowCount)
                    sb.AppendFormat(",""LeftArea"":{0}", rows)
                End If

                If type = 1 Or type = 2 Then
                    'header
                    Dim hdrGroups As String = Me.widget_get_column_header(uncache.ColStart, uncache.ColCount)

                    sb.AppendFormat(",""headerGroups"":{0}", hdrGroups)
                    ' Reads the cell at (ColStart, row 0) only to get the data-field name of the
                    ' first visible column, which is HTML-encoded into ColumnStart.
                    Dim cella As CLSFW_PCELLEVENT_ARGS = widget_get_cella(uncache.ColStart, 0, True)

                    sb.AppendFormat(",""ColumnStart"":""{0}""", Me.widget_html_encode(cella.DataField))

                    sb.AppendFormat(",""ColumnCount"":{0}", uncache.ColCount)

                End If

                sb.Append("}")
                Dim argsToSend As String = sb.ToString
                widget_send_json("scroll", argsToSend)
            End If
        Catch ex As Exception
            'logging
            Me.widget_log_error("widget_riceve_row_scroll errore:", ex)
        End Try

    End Sub



#End Region


End Class
