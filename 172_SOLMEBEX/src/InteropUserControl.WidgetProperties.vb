' Backs the pivot-grid user control as a VBRInterfaces.Widget. It looks up saved grid layouts in
' FW03_GRIDLAYOUT through OleDb and tries a user layout before a profile layout. The
' column-selector and filter dialogs either run modally or, in web mode, are turned into JSON for
' the host; values sent back are replayed into the same dialogs, which are then applied before
' widget_send_definition(0, 0) is called. PivotGrid event handlers style headers, highlight the
' current row value, hide cells that hold the fake value, and sort field values by orders stored
' through AddFieldValueSort. The interface members report position, size, state and handles as
' strings or JSON fragments.
Imports DevExpress.XtraPivotGrid
Imports VBRInterfaces
Imports System.Text

Partial Public Class InteropUserControl
    Inherits UserControl
    Implements VBRInterfaces.Widget

    '/// IMPLEMENTAZIONE DELLE PROPRIETA DELL'INTERFACCIA ///
#Region " Implementazione proprieta interfaccia condivisa "


#End Region

#Region " Implementazione metodi interfaccia condivisa "

    ''' <summary>
    ''' Returns the FW03_PKID of the first matching layout row, or 0 when no row matches or the
    ''' query fails. A group id of 0 selects by the current user (_idUtente); any other value
    ''' selects by that group. The row must also match the company code, _idVoceTS and the structure
    ''' name.
    ''' </summary>
    Private Function GetGridID(ByVal plng_IDGroup As Long) As Long
        GetGridID = 0
        Dim cn As New OleDb.OleDbConnection(_ConnectionString)
        Dim cmd As OleDb.OleDbCommand
        Dim dtrGFWFW03_GRIDLAYOUT As OleDb.OleDbDataReader
        Dim strSQLselect As String

        Dim l_idUtente As Long
        If plng_IDGroup = 0 Then
            l_idUtente = _idUtente
        Else
            l_idUtente = 0
        End If
        Dim l_idVoceTS As Long = _idVoceTS

        Dim lstr_Struttura As String

        ' The layout name is _AlternativeLayoutCode, or the control's Name when that code is
        ' empty. IIf evaluates both arguments, which is harmless here because both are plain
        ' reads.
        lstr_Struttura = IIf(_AlternativeLayoutCode = "", Me.Name, _AlternativeLayoutCode)

        strSQLselect = "SELECT FW03_PKID FROM FW03_GRIDLAYOUT "

        strSQLselect &= " WHERE "
        strSQLselect &= " FW03_DITTA_CG18 = " & _CodiceDitta & " AND "
        If plng_IDGroup = 0 Then
            strSQLselect &= " FW03_IDUTENTE_FW07 = " & l_idUtente & " AND "
        Else
            strSQLselect &= " FW03_IDGRUPPO_FW06 = " & plng_IDGroup & " AND "
        End If
        strSQLselect &= " FW03_IDVOCETS_FW50 = " & l_idVoceTS & " AND "
        ' OleDb binds "?" placeholders by position, so the name given in AddWithValue below is not
        ' used for matching. The structure name is the only bound value; the numeric keys are
        ' written straight into the text.
        strSQLselect &= " FW03_STRUTTURA = ?"


        Try
            cmd = New OleDb.OleDbCommand(strSQLselect, cn)
            cmd.Parameters.AddWithValue("@FW03_STRUTTURA", lstr_Struttura)
            cmd.Connection.Open()
            dtrGFWFW03_GRIDLAYOUT = cmd.ExecuteReader
            ' Only the first row is read, so if several layouts match, the provider's first row is
            ' used.
            If dtrGFWFW03_GRIDLAYOUT.HasRows Then
                dtrGFWFW03_GRIDLAYOUT.Read()
                GetGridID = dtrGFWFW03_GRIDLAYOUT("FW03_PKID")
            End If
        Catch ex As Exception
            ' The context is set before the handler is called so that it is already in place when
            ' the handler runs. The result stays 0 after an error.
            _PGRIDErrorContext = "GetGridID"
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
        Finally
            ' Runs on both success and failure, so the connection is closed even when
            ' ExecuteReader throws.
            cn.Close()
            cn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loading order: first LoadLayoutFromDB(0); a nonzero result ends the search. Otherwise the
    ''' default profile is tried, but only when _idProfiloDefault is nonzero, and its result is not
    ''' checked. If neither step finds a layout, nothing else is tried.
    ''' </summary>
    Private Sub LoadDefaultLayout()
        Dim ris As Integer
        Dim lng_idProfilo As Long

        ris = LoadLayoutFromDB(0)

        If ris <> 0 Then Exit Sub ' caricato layout associato all'utente

        If _idProfiloDefault <> 0 Then
            lng_idProfilo = _idProfiloDefault
            ris = LoadLayoutFromDB(lng_idProfilo)
        End If

    End Sub

    'Implementazione automatica del menuitem filtri
    Private Sub FiltriToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FiltriToolStripMenuItem.Click
        ' In web mode no modal form is shown. The filter dialog's contents are sent to the host as
        ' JSON, and widget_riceve_filter applies a reply that carries the filter name, item
        ' indices and checked flags.
        If _IsWebMode Then
            widget_handle_context_menu_filters()
        Else
            ' On the desktop the dialog is modal. Filters are applied only when the user confirms
            ' with OK, and the form is disposed in either case.
            Dim frm As New FilterForm(Me, _PGRIDFilterField)

            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                frm.ApplyFilters()
            End If
            frm.Dispose()
        End If

    End Sub

#Region "incapsulamento Widget"

    ''' <summary>
    ''' Replays a column-selector result from the web host. parametri("values") is a list of
    ''' columns, and each column is a list of cell values in row order. The values are written into
    ''' a SelectorDialog that is never shown, then applied, and the new definition is sent. Any
    ''' exception is logged and not rethrown.
    ''' </summary>
    Private Sub widget_riceve_layout(ByVal parametri As Object)
        Try
            Dim frm As New SelectorDialog(Me)
            ' The load handler is called directly because the dialog is never shown. It fills
            ' GridViewColonne before values are written into it, in the same order that
            ' widget_handle_context_menu_layout uses when it reads rows.
            frm.SelectorDialog_Load(frm, EventArgs.Empty)

            Dim grid = frm.GridViewColonne

            Dim v = parametri("values").Value
            Dim numcol As Integer = 0
            For Each col In v
                ' Hidden grid columns are skipped, so the incoming columns map onto visible ones
                ' in order. For example, with visibility [hidden, visible, hidden, visible], the
                ' first incoming column goes to index 1 and the second to index 3. This matches
                ' the visible-only column list that widget_handle_context_menu_layout sends.
                Do While Not grid.Columns(numcol).Visible
                    numcol += 1
                Loop
                Dim numrow As Integer = 0
                For Each elem As Object In col
                    Dim cell = grid.Rows(numrow).Cells(numcol)
                    ' Values are written only into visible cells, and the row index advances only
                    ' after a write.
                    If cell.Visible Then
                        cell.Value = elem
                        widget_log_debug("widget_riceve_layout", String.Format("col: {0} - row: {1} => cell: {2}", numcol, numrow, elem))
                        numrow += 1
                    End If
                Next
                numcol += 1
            Next

            frm.ApplyColumnSelector()
            frm.Dispose()

            ' The host is sent the updated definition only after ApplyColumnSelector has changed
            ' the grid.
            widget_send_definition(0, 0)

        Catch ex As Exception
            widget_log_error("widget_riceve_layout", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a FilterForm for the named filter field. It checks or unchecks items by index from
    ''' the "i"/"c" pairs and optionally sets the show-blanks box, then applies the filters and
    ''' sends the new definition. Any exception, including an item index outside the list
    ''' (SetItemChecked throws ArgumentOutOfRangeException), is logged and the filters are left
    ''' unapplied.
    ''' </summary>
    Private Sub widget_riceve_filter(ByVal parametri As Object)
        Try
            Dim filter As String = parametri("filter").Value
            widget_log_debug("widget_riceve_filter", String.Format("filter: {0}", filter))

            Dim frm As New FilterForm(Me, filter)
            Dim grid As CheckedListBox = frm.CheckedListBox1
            Dim values = parametri("values").Value
            For Each elem In values
                Dim elem_index As Integer = elem("i").Value
                Dim elem_checked As Boolean = elem("c").Value
                widget_log_trace("widget_riceve_filter", String.Format("elem: {0}, checked: {1}", elem_index, elem_checked))
                grid.SetItemChecked(elem_index, elem_checked)
            Next

            ' A missing showBlanks entry leaves chkShowBlanks as FilterForm set it up.
            If parametri("showBlanks") IsNot Nothing Then
                Dim showBlanks As Boolean = parametri("showBlanks").Value
                widget_log_debug("widget_riceve_filter", String.Format("showBlanks: {0}", showBlanks))
                frm.chkShowBlanks.Checked = showBlanks
            Else
                widget_log_debug("widget_riceve_filter", "showBlanks: undefined")
            End If

            frm.ApplyFilters()
            frm.Dispose()

            widget_send_definition(0, 0)
        Catch ex As Exception
            widget_log_error("widget_riceve_filter", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the column-selector dialog to the host as one JSON object. It holds the title, the
    ''' button texts, the no-selection message, the visible columns (header text plus type 1 for
    ''' text or 2 for checkbox) and, for each row, the values of its visible cells. Any other column
    ''' or cell type throws before anything is sent, and the exception leaves this method.
    ''' </summary>
    Private Sub widget_handle_context_menu_layout()
        Dim frm As New SelectorDialog(Me)

        Dim s As New StringBuilder
        s.Append("{")
        s.AppendFormat("""title"":""{0}"",", widget_html_encode(frm.Text))
        s.AppendFormat("""okText"":""{0}"",", widget_html_encode(frm.OK_Button.Text))
        s.AppendFormat("""cancelText"":""{0}"",", widget_html_encode(frm.Cancel_Button.Text))
        s.AppendFormat("""noSelectedFieldsText"":""{0}"",", widget_html_encode(frm.NoSelectedFieldsMsg))

        'columns
        s.AppendFormat("""columns"":[")
        Dim grid = frm.GridViewColonne
        ' Only visible columns are listed, so every column position in the host's reply counts
        ' visible columns only.
        Dim cols = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList
        For i As Integer = 0 To cols.Count - 1
            Dim col = cols(i)
            Dim colTypeId As Integer
            s.AppendFormat("{{""text"":""{0}"",", widget_html_encode(col.HeaderText))
            If TypeOf col Is DataGridViewTextBoxColumn Then
                colTypeId = 1
            ElseIf TypeOf col Is DataGridViewCheckBoxColumn Then
                colTypeId = 2
            Else
                Throw New ArgumentOutOfRangeException(String.Format("data type not supported: {0}", col.GetType.Name))
            End If
            s.AppendFormat("""type"":{0},", colTypeId)
            ' A comma follows every column object except the last. With three columns the suffixes
            ' are ",", "," and "".
            s.AppendFormat("}}{0}", IIf(i = cols.Count - 1, "", ","))
        Next
        s.Append("],")

        'rows
        frm.SelectorDialog_Load(frm, EventArgs.Empty)

        s.AppendFormat("""rows"":[")
        Dim rows = grid.Rows.Cast(Of DataGridViewRow).ToList
        For i As Integer = 0 To rows.Count - 1
            s.AppendFormat("[")
            Dim row = rows(i)
            Dim cells = row.Cells.Cast(Of DataGridViewCell).Where(Function(c) c.Visible).ToList
            For k As Integer = 0 To cells.Count - 1
                Dim cell = cells(k)
                If TypeOf cell Is DataGridViewTextBoxCell Then
                    ' Text cells are encoded and quoted. Checkbox cells are written unquoted from
                    ' szBool, which gives values such as ["Name",…] for a row.
                    s.AppendFormat("""{0}""", widget_html_encode(cell.Value))
                ElseIf TypeOf cell Is DataGridViewCheckBoxCell Then
                    s.AppendFormat("{0}", szBool(cell.Value))
                Else
                    Throw New ArgumentOutOfRangeException(String.Format("data type not supported: {0}", cell.GetType.Name))
                End If
                s.AppendFormat("{0}", IIf(k = cells.Count - 1, "", ","))
            Next
            s.AppendFormat("]{0}", IIf(i = rows.Count - 1, "", ","))
        Next
        s.Append("]")

        s.Append("}")
        widget_send_json("layout_showdialog", s.ToString)

        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Sends the filter dialog for _PGRIDFilterField as JSON. It holds the filter name, the title,
    ''' the button texts, optional showAll and showBlanks blocks, and the items. Each item carries
    ''' its list index "f", its display text "t" and its checked flag "c"; the index is what comes
    ''' back as "i" in widget_riceve_filter.
    ''' </summary>
    Private Sub widget_handle_context_menu_filters()
        Dim frm As New FilterForm(Me, _PGRIDFilterField)

        Dim s As New StringBuilder
        s.Append("{")
        s.AppendFormat("""filter"":""{0}"",", _PGRIDFilterField)
        s.AppendFormat("""title"":""{0}"",", widget_html_encode(frm.Text))
        s.AppendFormat("""okText"":""{0}"",", widget_html_encode(frm.OK_Button.Text))
        s.AppendFormat("""cancelText"":""{0}"",", widget_html_encode(frm.Cancel_Button.Text))

        'show all ?
        If frm.chkShowAll.Enabled Then
            ' Each optional block ends with a comma and "items" always follows, so the object
            ' stays well formed whether none, one or both blocks are written.
            s.Append("""showAll"":{")
            s.AppendFormat("""t"":""{0}"",", widget_html_encode(frm.chkShowAll.Text))
            s.AppendFormat("""c"":{0}", szBool(frm.chkShowAll.Checked))
            s.Append("},")
        End If

        'show blanks ?
        If frm.chkShowBlanks.Enabled Then
            s.Append("""showBlanks"":{")
            s.AppendFormat("""t"":""{0}"",", widget_html_encode(frm.chkShowBlanks.Text))
            s.AppendFormat("""c"":{0}", szBool(frm.chkShowBlanks.Checked))
            s.Append("},")
        End If

        'items
        s.AppendFormat("""items"":[")
        Dim lst As CheckedListBox = frm.CheckedListBox1
        ' Items are numbered by their position in CheckedListBox1. For example, the third item is
        ' written as {"f":2,…}. The reply must use the same order.
        For i As Integer = 0 To lst.Items.Count - 1
            Dim item_text = widget_html_encode(lst.GetItemText(lst.Items(i)))
            Dim item_checked = szBool(lst.GetItemChecked(i))
            s.AppendFormat("{{""f"":{0},", i)
            s.AppendFormat("""t"":""{0}"",", item_text)
            s.AppendFormat("""c"":{0}", item_checked)
            s.AppendFormat("}}{0}", IIf(i = lst.Items.Count - 1, "", ","))
        Next
        s.Append("]")

        s.Append("}")
        widget_send_json("filters_showdialog", s.ToString)

        frm.Dispose()
    End Sub
#End Region
#End Region

    '/// IMPLEMENTAZIONE GENERICA DELLE FUNZIONALITA DEL COMPONENTE 

    'GESTIONE SFONDO COLONNE
    Private Sub PGRID_NET_CustomDrawFieldHeaderArea(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawHeaderAreaEventArgs) Handles PGRID_NET.CustomDrawFieldHeaderArea

        ' Field headers use the shared header fore colour and border colour. UseBorderColor must
        ' be set, or the border colour is ignored.
        e.Appearance.ForeColor = _HeaderForeColor
        e.Appearance.Options.UseBorderColor = True
        e.Appearance.BorderColor = _BorderColor

    End Sub

    Private Sub PGRID_NET_CustomDrawFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs) Handles PGRID_NET.CustomDrawFieldValue

        e.Appearance.ForeColor = _HeaderForeColor
        e.Appearance.Options.UseBorderColor = True
        e.Appearance.BorderColor = _BorderColor

        ' Row-area values get the header background. Exactly one value is highlighted: the one
        ' whose field name, value and field index all match the current row. Matching on the index
        ' as well keeps the same value at another level from lighting up.
        If e.Area = PivotArea.RowArea Then
            e.Appearance.TextOptions.HAlignment = _RowFieldValueHAlign
            e.Appearance.BackColor = _HeaderColor
            e.Appearance.BackColor2 = _HeaderColor
            If _CurrentRowFieldName <> "" Then
                Try

                    If (e.Field IsNot Nothing) Then
                        If e.Field.FieldName = _CurrentRowFieldName Then
                            If e.Value = _CurrentRowFieldValue Then
                                If e.FieldIndex = _CurrentRowFieldIndex Then
                                    e.Appearance.BackColor = _HighLightColor
                                    e.Appearance.BackColor2 = _HighLightColor
                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    widget_log_error("PGRID_NET_CustomDrawFieldValue", ex)
                End Try


            End If
        End If

        ' Runs after the built-in styling for every area, so anything it sets overrides the
        ' colours above.
        myCustomDrawFieldValueHandler(sender, e)
    End Sub

    ''' <summary>
    ''' Removes row-header cells (GetCell(False, …)) of _FakeField whose value, after trimming,
    ''' equals _FakeValue. For example, " X " matches "X". Nothing is removed before _IsInitialized
    ''' is set.
    ''' </summary>
    Private Sub PGRID_NET_CustomFieldValueCells(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomFieldValueCellsEventArgs) Handles PGRID_NET.CustomFieldValueCells
        If _IsInitialized = False Then Exit Sub
        ' The loop runs backwards so that removing a cell does not shift the indices of cells not
        ' yet visited.
        For i As Integer = e.GetCellCount(False) - 1 To 0 Step -1
            Dim cell As FieldValueCell = e.GetCell(False, i)
            If cell IsNot Nothing Then
                Try
                    If cell.Field IsNot Nothing Then
                        If cell.ValueType = PivotGridValueType.Value And cell.Field.FieldName = _FakeField Then
                            If Trim(cell.Value.ToString) = Trim(_FakeValue.ToString) Then
                                e.Remove(cell)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    widget_log_error("PGRID_NET_CustomFieldValueCells", ex)
                End Try

            End If
        Next

    End Sub

    Public Property AllowScrollEvent As Boolean
        Get
            Return _AllowScrollEvent
        End Get
        Set(ByVal value As Boolean)
            _AllowScrollEvent = value
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
        Get
            Return Me.Handle
        End Get
    End Property

    ''' <summary>
    ''' The grid option is changed only when the value really changes and the control is
    ''' initialized. Before initialization only the field is updated.
    ''' </summary>
    Public Property ShowColumnTotals As Boolean
        Get
            Return _ShowColumnTotals
        End Get
        Set(ByVal value As Boolean)
            If _ShowColumnTotals <> value Then
                _ShowColumnTotals = value
                If _IsInitialized Then
                    PGRID_NET.OptionsView.ShowColumnTotals = _ShowColumnTotals
                End If
            End If
        End Set
    End Property

    'GESTIONE CUSTOM SORT
    Public Property EnableCustomFieldSort As Boolean
        Get
            Return _EnableCustomFieldSort
        End Get
        Set(ByVal value As Boolean)
            _EnableCustomFieldSort = value
        End Set
    End Property

    Public Property EnableCustomFieldSortEvent As Boolean
        Get
            Return _EnableCustomFieldSortEvent
        End Get
        Set(ByVal value As Boolean)
            _EnableCustomFieldSortEvent = value
        End Set
    End Property


    ''' <summary>
    ''' Stores a sort order in a two-level map of field, then value, then order. Calling it again
    ''' for the same field and value overwrites the order; nothing is removed. Example:
    ''' ("Mese","Gen",1) and ("Mese","Feb",2) put Gen before Feb in PGRID_NET_CustomFieldSort.
    ''' </summary>
    Public Sub AddFieldValueSort(ByVal DataField As String, ByVal Value As String, ByVal SortOrder As Integer)
        Dim AccoppiamentoCampoValore As Dictionary(Of String, Integer)
        If _FieldValuesSortList.ContainsKey(DataField) Then
            'campodatapresente
            AccoppiamentoCampoValore = _FieldValuesSortList.Item(DataField)
            If AccoppiamentoCampoValore.ContainsKey(Value) Then
                AccoppiamentoCampoValore.Item(Value) = SortOrder
            Else
                ' prima occorrenza del valore
                AccoppiamentoCampoValore.Add(Value, SortOrder)
            End If
        Else
            ' prima occorrenza della coppia campo/valore
            AccoppiamentoCampoValore = New Dictionary(Of String, Integer)
            AccoppiamentoCampoValore.Add(Value, SortOrder)
            _FieldValuesSortList.Add(DataField, AccoppiamentoCampoValore)
        End If

    End Sub

    ''' <summary>
    ''' When custom sorting is on and both values are registered for this field, compares their
    ''' stored orders. With Gen=1 and Feb=2, Value1=Gen gives Result -1, so Gen sorts first. A null
    ''' or unregistered value sets Handled False, so the grid compares that pair itself.
    ''' </summary>
    Private Sub PGRID_NET_CustomFieldSort(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridCustomFieldSortEventArgs) Handles PGRID_NET.CustomFieldSort
        Dim SortOrderValue1, SortOrderValue2 As Integer
        If _EnableCustomFieldSort Then
            If e.Value1 Is Nothing Or e.Value2 Is Nothing Then
                e.Handled = False
                Exit Sub
            End If

            Dim FieldName As String = e.Field.FieldName
            Try
                If _FieldValuesSortList.ContainsKey(FieldName) Then
                    If _FieldValuesSortList.Item(FieldName).ContainsKey(e.Value1) And _FieldValuesSortList.Item(FieldName).ContainsKey(e.Value2) Then
                        SortOrderValue1 = _FieldValuesSortList.Item(FieldName).Item(e.Value1.ToString)
                        SortOrderValue2 = _FieldValuesSortList.Item(FieldName).Item(e.Value2.ToString)


                        If SortOrderValue1 > SortOrderValue2 Then
                            e.Result = 1
                        End If
                        If SortOrderValue2 > SortOrderValue1 Then
                            e.Result = -1
                        End If
                        If SortOrderValue1 = SortOrderValue2 Then
                            e.Result = 0
                        End If
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    e.Handled = False

                End If
            Catch ex As Exception
                widget_log_error("PGRID_NET_CustomFieldSort", ex)
                ' After an error the pair is marked as handled, so the grid keeps whatever Result
                ' held and does not compare the pair itself.
                e.Handled = True
            End Try
        Else
            e.Handled = False
        End If
    End Sub

#Region "Implementazione interfacce specifiche Widget"
#Region "Interfaccia specifica - Proprieta"

    ''' <summary>
    ''' Reports the Win32 parent window from GetParent. The setter ignores any value assigned.
    ''' </summary>
    Private Property ParentProxy As Integer Implements VBRInterfaces.Widget.Parent
        Get
            Return GetParent(Me.Handle).ToInt32
        End Get
        Set(ByVal value As Integer)
            'interactive will do nothing here
        End Set
    End Property

    Private ReadOnly Property ParentHexI As String Implements VBRInterfaces.Widget.ParentHex
        Get
            ' Formats the parent handle as "H" followed by uppercase hex. A parent of 0x1A2B gives
            ' "H1A2B".
            Return "H" & Hex(ParentProxy)
        End Get
    End Property

    ''' <summary>
    ''' Builds comma-separated JSON pairs with no enclosing braces, so the caller must wrap them.
    ''' The Booleans become lower case through Str and LCase (True → "true"), and "PostInizio"
    ''' reports _IsInitialized.
    ''' </summary>
    Private ReadOnly Property PropertiesValueI As String Implements VBRInterfaces.Widget.PropertiesValue
        Get
            Dim s As New StringBuilder
            s.AppendFormat("""Left"":{0}", MyBase.Left)
            s.AppendFormat(",""Top"":{0}", MyBase.Top)
            s.AppendFormat(",""Width"":{0}", MyBase.Width)
            s.AppendFormat(",""Height"":{0}", MyBase.Height)
            s.AppendFormat(",""Enabled"":{0}", LCase(Str(Enabled)))
            s.AppendFormat(",""Visible"":{0}", LCase(Str(Visible)))
            s.AppendFormat(",""PostInizio"":{0}", LCase(Str(_IsInitialized)))
            Dim json_string = s.ToString
            widget_log_debug("Widget_PropertiesValue", json_string)
            Return json_string
        End Get
    End Property

    Private Property PropertyValueI(ByVal idProperty As String) As Object Implements VBRInterfaces.Widget.PropertyValue
        Get
            ' Each value comes back as a string. Str puts a leading space before non-negative
            ' numbers, so Left 10 returns " 10", unlike PropertiesValue. An unknown id returns
            ' String.Empty.
            Select Case idProperty
                Case "Left"
                    Return Str(MyBase.Left)
                Case "Top"
                    Return Str(MyBase.Top)
                Case "Width"
                    Return Str(MyBase.Width)
                Case "Height"
                    Return Str(MyBase.Height)
                Case "Enabled"
                    Return LCase(Str(Enabled))
                Case "Visible"
                    Return LCase(Str(Visible))

                Case Else
                    Return String.Empty
            End Select
        End Get
        Set(ByVal value As Object)
            Select Case idProperty
                ' Only "ListIndex" does anything: the value is passed to
                ' widget_handle_context_menu_click. Any other id is logged as a warning and
                ' ignored.
                Case "ListIndex" 'context menu click
                    widget_handle_context_menu_click(value)
                Case Else
                    widget_log_warn("Widget_PropertyValue SET", String.Format("non gestito => {0}: {1}", idProperty, value))
            End Select
        End Set
    End Property

    Private Property Form As VBRInterfaces.Form Implements VBRInterfaces.Widget.Form
        Get
            Return m_IWCForm
        End Get
        Set(ByVal value As VBRInterfaces.Form)
            ' Assigning a form stores it and calls OnCreateWidget(Me), which introduces the widget
            ' to that form. Assigning Nothing only clears the field.
            m_IWCForm = value
            If Not m_IWCForm Is Nothing Then
                widget_log_info("Widget_Form", "Widget_Form SET - m_IWCForm.OnCreateWidget")
                m_IWCForm.OnCreateWidget(Me)
            End If
        End Set
    End Property


    Private ReadOnly Property HandleI As Integer Implements VBRInterfaces.Widget.Handle
        Get
            Return MyBase.Handle.ToInt32
        End Get
    End Property

    Private ReadOnly Property HexHandleI As String Implements VBRInterfaces.Widget.HexHandle
        Get
            ' Uses the same "H"-prefixed hex format as ParentHex.
            Return "H" & Hex(Me.Handle)
        End Get
    End Property

    Private ReadOnly Property NameI As String Implements VBRInterfaces.Widget.Name
        Get
            Return MyBase.Name
        End Get
    End Property

    Private ReadOnly Property WidgetType As String Implements VBRInterfaces.Widget.WidgetType
        Get
            ' A fixed type name reported to the host for this widget.
            Return "pgrid"
        End Get
    End Property
#End Region
#Region "Interfaccia specifica - Metodi"

    ''' <summary>
    ''' The paging and query arguments are ignored; the call only writes a log entry.
    ''' </summary>
    Private Sub OnQueryData(Optional Offset As Short = 1, Optional NumRecord As Short = 150, Optional Query As String = "") Implements VBRInterfaces.Widget.OnQueryData
        widget_log_info("OnQueryData", "nulla")
    End Sub

#End Region


#End Region
End Class
