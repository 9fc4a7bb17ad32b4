''' <summary>
''' A lookup form that lists the defined layouts (IE25_TRACCIATI), each with its structure, subtype,
''' table and processing type, and reports the layout the user picks through SelectionCompleted. The
''' caller must set strConn before the form loads, because Load reads the list and the structure
''' choices from that database. Load fills a DataTable, binds it through TracciatiBindingSource and
''' builds two filter grids: gridFiltro has a type row and a structure row, and gridFiltroTracciato
''' has a code-prefix row. refreshFilter turns those cells into a DataView filter expression.
''' bolLoadedData stops the filter from running while the grids are still being built or reset. A
''' double-click or Enter on a row raises SelectionCompleted with the row's code, type and
''' structure.
''' </summary>
Public Class frmLkpTracciato

    Public strConn As String
    Public Event SelectionCompleted(ByVal selection As String)
    ''' <summary>
    ''' Stays False until loadFilterData has added both rows of gridFiltro. Until then,
    ''' CellValueChanged must not call refreshFilter, which reads Rows(1).
    ''' </summary>
    Private bolLoadedData As Boolean = False

    Private Sub frmLkpTracciato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strSelect As String
        ' The first branch maps IE25_INDIMPEXP 1/2 to Import/Export. The other two branches list
        ' each layout with indicator 0 twice, once as Import and once as Export, so it passes
        ' either type filter. Because of the LEFT JOIN, a structure with no subtypes still gives
        ' rows, with a null subtype description.
        strSelect = " SELECT IE25_TRACCIATO, IE25_DESCRIZIONE, IE21_STRUTTURA, IE21_DESCRIZIONE, ST.IE37_DESCRIZIONE, IE25_TABELLA,  "
        strSelect = strSelect & " 	(SELECT CASE IE25_INDIMPEXP "
        strSelect = strSelect & " 		WHEN 1 THEN 'Import' "
        strSelect = strSelect & " 		WHEN 2 THEN 'Export' "
        strSelect = strSelect & " 	END) TIPO "
        strSelect = strSelect & " 	FROM IE25_TRACCIATI T "
        strSelect = strSelect & " 	INNER JOIN IE21_STRUTTURE S  "
        strSelect = strSelect & " 	ON T.IE25_STRUTTURA_IE21 = S.IE21_STRUTTURA "
        strSelect = strSelect & " 	LEFT JOIN IE37_SOTTOTIPI ST "
        strSelect = strSelect & " 	ON S.IE21_STRUTTURA = ST.IE37_STRUTTURA_IE21 "
        strSelect = strSelect & " 	WHERE IE25_INDIMPEXP != 0 "
        strSelect = strSelect & " UNION "
        strSelect = strSelect & " SELECT IE25_TRACCIATO, IE25_DESCRIZIONE, IE21_STRUTTURA, IE21_DESCRIZIONE, ST.IE37_DESCRIZIONE, IE25_TABELLA,  "
        strSelect = strSelect & " 	'Import' TIPO "
        strSelect = strSelect & " 	FROM IE25_TRACCIATI T "
        strSelect = strSelect & " 	INNER JOIN IE21_STRUTTURE S  "
        strSelect = strSelect & " 	ON T.IE25_STRUTTURA_IE21 = S.IE21_STRUTTURA "
        strSelect = strSelect & " 	LEFT JOIN IE37_SOTTOTIPI ST "
        strSelect = strSelect & " 	ON S.IE21_STRUTTURA = ST.IE37_STRUTTURA_IE21 "
        strSelect = strSelect & " 	WHERE IE25_INDIMPEXP = 0 "
        strSelect = strSelect & " UNION "
        strSelect = strSelect & " SELECT IE25_TRACCIATO, IE25_DESCRIZIONE, IE21_STRUTTURA, IE21_DESCRIZIONE, ST.IE37_DESCRIZIONE, IE25_TABELLA,  "
        strSelect = strSelect & " 	'Export' TIPO "
        strSelect = strSelect & " 	FROM IE25_TRACCIATI T "
        strSelect = strSelect & " 	INNER JOIN IE21_STRUTTURE S  "
        strSelect = strSelect & " 	ON T.IE25_STRUTTURA_IE21 = S.IE21_STRUTTURA "
        strSelect = strSelect & " 	LEFT JOIN IE37_SOTTOTIPI ST "
        strSelect = strSelect & " 	ON S.IE21_STRUTTURA = ST.IE37_STRUTTURA_IE21 "
        strSelect = strSelect & " 	WHERE IE25_INDIMPEXP = 0	 "

        Dim conn As New SqlClient.SqlConnection(strConn)
        Dim cmd As New SqlClient.SqlDataAdapter(strSelect, conn)
        Dim dt As New DataTable
        ' Fill opens the closed connection itself and closes it again afterwards.
        cmd.Fill(dt)
        TracciatiBindingSource.DataSource = dt
        TracciatiBindingSource.Sort = "IE21_STRUTTURA ASC, IE25_TRACCIATO ASC"
        gridTracciati.DataSource = TracciatiBindingSource

        loadFilterData()
        refreshFilter()

    End Sub

    ''' <summary>
    ''' Builds a DataColumn filter expression from the three criteria. For example, type Import,
    ''' structure 5 and code "AB" give "TIPO = 'Import' and IE21_STRUTTURA='5' and IE25_TRACCIATO
    ''' LIKE 'AB%'".
    ''' </summary>
    Private Sub refreshFilter()
        Dim strFilter As String = ""
        ' A blank or Nothing value counts as equal to "" in this VB comparison, so after a reset
        ' every type matches.
        If gridFiltro.Rows(0).Cells("Valore").Value = "" Then
            strFilter = "TIPO LIKE '%'"
        Else
            strFilter = "TIPO = '" & gridFiltro.Rows(0).Cells("Valore").Value & "'"
        End If

        If gridFiltro.Rows(1).Cells("Valore").Value Is Nothing = False Then
            Select Case gridFiltro.Rows(1).Cells("Valore").Value.ToString
                ' "0" is the blank row that GetDataStruttura adds. The expression converts the
                ' column to a string so that LIKE '%' can match every structure.
                Case "0"
                    strFilter = strFilter & " and Convert(IE21_STRUTTURA, 'System.String') LIKE '%'"
                Case Else
                    strFilter = strFilter & " and IE21_STRUTTURA='" & gridFiltro.Rows(1).Cells("Valore").Value.ToString & "'"

            End Select
        End If

        ' Treats the code as a prefix. Single quotes are doubled so that a quote does not end the
        ' literal in the filter expression.
        If gridFiltroTracciato.Rows(0).Cells("Valore").Value <> "" Then
            strFilter = strFilter & " and IE25_TRACCIATO LIKE '" & Replace(CStr(gridFiltroTracciato.Rows(0).Cells("Valore").Value), "'", "''") & "%'"
        End If

        TracciatiBindingSource.Filter = strFilter
    End Sub

    ''' <summary>
    ''' Builds both filter grids in code. Each has a read-only label column "Campo" and an editable
    ''' "Valore" column. refreshFilter reads the cells by row index 0/1 and by the column name
    ''' "Valore", so the row order here must not change.
    ''' </summary>
    Private Sub loadFilterData()
        'grid ricerca tracciato
        Dim gridcol0 As New DataGridViewTextBoxColumn
        gridcol0.Name = "Campo"
        gridcol0.HeaderText = "Campo"
        gridcol0.Width = 200
        gridcol0.ReadOnly = True
        gridcol0.Resizable = DataGridViewTriState.False
        gridcol0.SortMode = DataGridViewColumnSortMode.NotSortable

        gridFiltro.Columns.Add(gridcol0)
        Dim gridcol1 As New DataGridViewComboBoxColumn
        gridcol1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        gridcol1.HeaderText = "Valore"
        gridcol1.Name = "Valore"
        gridcol1.SortMode = DataGridViewColumnSortMode.NotSortable
        gridcol1.Resizable = DataGridViewTriState.False

        gridFiltro.Columns.Add(gridcol1)

        gridFiltro.Rows.Add()
        gridFiltro.Item(0, 0).Value = "Tipo elaborazione"

        Dim cmb10 As New DataGridViewComboBoxCell
        cmb10 = gridFiltro.Item(1, 0)
        cmb10.Items.Add("")
        cmb10.Items.Add("Import")
        cmb10.Items.Add("Export")

        ' The default type is Import. bolLoadedData is still False here, so this change does not
        ' start a refresh before row 1 exists.
        gridFiltro.Rows(0).Cells("Valore").Value = "Import"

        gridFiltro.Rows.Add()
        gridFiltro.Item(0, 1).Value = "Struttura"
        Dim cmb11 As New DataGridViewComboBoxCell
        cmb11 = gridFiltro.Item(1, 1)
        ' The combo stores IE21_STRUTTURA as its value and shows the description. The value is
        ' what refreshFilter compares.
        cmb11.DataSource = GetDataStruttura()
        cmb11.ValueMember = "IE21_STRUTTURA"
        cmb11.DisplayMember = "IE21_DESCRIZIONE"


        'grid ricerca tracciato
        Dim gridcol10 As New DataGridViewTextBoxColumn
        gridcol10.Name = "Campo"
        gridcol10.HeaderText = "Campo"
        gridcol10.Width = 200
        gridcol10.ReadOnly = True
        gridcol10.SortMode = DataGridViewColumnSortMode.NotSortable

        gridFiltroTracciato.Columns.Add(gridcol10)

        Dim gridcol11 As New DataGridViewTextBoxColumn
        gridcol11.Name = "Valore"
        gridcol11.HeaderText = "Valore"
        gridcol11.SortMode = DataGridViewColumnSortMode.NotSortable
        gridcol11.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        gridFiltroTracciato.Columns.Add(gridcol11)
        gridFiltroTracciato.Rows.Add()
        gridFiltroTracciato.Item(0, 0).Value = "Codice tracciato"

        bolLoadedData = True

    End Sub


    ''' <summary>
    ''' Returns every structure plus a row (0, '') that acts as the "any structure" choice. An empty
    ''' description sorts first, so the blank choice heads the list.
    ''' </summary>
    Private Function GetDataStruttura() As DataTable
        Dim strSelect As String
        strSelect = "SELECT IE21_STRUTTURA, IE21_DESCRIZIONE FROM IE21_STRUTTURE "
        strSelect = strSelect & "UNION "
        strSelect = strSelect & "Select 0, '' ORDER BY IE21_DESCRIZIONE"


        Dim conn As New SqlClient.SqlConnection(strConn)
        Dim cmd As New SqlClient.SqlDataAdapter(strSelect, conn)
        Dim dt As New DataTable

        cmd.Fill(dt)
        Return dt

    End Function

    Private Sub gridTracciati_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridTracciati.CellMouseDoubleClick

        RecordSelection()

    End Sub

    Private Sub gridTracciati_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridTracciati.KeyDown


        If e.KeyCode = Keys.Return Then

            RecordSelection()

        End If

    End Sub

    ''' <summary>
    ''' Sends "code|type|structureId". For example, the selected row with code " T01 ", type Export
    ''' and structure 5 gives "T01|Export|5". Only the code is trimmed. If no row is selected,
    ''' nothing is raised.
    ''' </summary>
    Private Sub RecordSelection()

        Dim strSelection As Object
        If gridTracciati.SelectedRows.Count = 0 Then Exit Sub
        strSelection = Trim(gridTracciati.SelectedRows(0).Cells("Codice").Value)
        Dim idStruttura As Object = gridTracciati.SelectedRows(0).Cells("StrutturaID").Value
        Dim strTipo As Object = gridTracciati.SelectedRows(0).Cells("Tipo").Value
        RaiseEvent SelectionCompleted(strSelection & "|" & strTipo & "|" & idStruttura)

    End Sub

    Private Sub gridFiltro_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridFiltro.CellEnter
        Dim currGrid As DataGridView = CType(sender, DataGridView)
        ' When the user enters a combo cell, it sends F4 so the drop-down opens at once, without a
        ' second click.
        If currGrid.Item(e.ColumnIndex, e.RowIndex).EditType.ToString() = "System.Windows.Forms.DataGridViewComboBoxEditingControl" Then
            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub gridFiltro_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridFiltro.CellValueChanged
        'refresh risultati ricerca su modifiche criteri
        If bolLoadedData Then refreshFilter()
    End Sub

    Private Sub gridFiltroTracciato_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridFiltroTracciato.CellValueChanged
        'refresh risultati ricerca su modifiche criteri
        If bolLoadedData Then refreshFilter()
    End Sub

    Private Sub imgRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgRefresh.Click
        ' Moving focus off the grids ends any cell edit in progress. The committed value then
        ' fires CellValueChanged, which applies the filter.
        Me.imgRefresh.Focus()
    End Sub

    Private Sub imgRefresh_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgRefresh.MouseHover
        ToolTipFiltro.SetToolTip(imgRefresh, "Applica filtro ricerca")
    End Sub


    ''' <summary>
    ''' Turns refresh off while the three criteria are cleared, so the filter is applied once at the
    ''' end and not once per cell. Reloading the structure list picks up any structures added since
    ''' the form opened.
    ''' </summary>
    Private Sub imgReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgReset.Click
        bolLoadedData = False

        Dim cmb0 As New DataGridViewComboBoxCell
        cmb0 = gridFiltro.Item(1, 0)
        cmb0.Value = Nothing


        Dim cmb1 As New DataGridViewComboBoxCell
        cmb1 = gridFiltro.Item(1, 1)
        cmb1.DataSource = GetDataStruttura()
        cmb1.Value = Nothing

        Me.gridFiltroTracciato.Rows(0).Cells("Valore").Value = Nothing

        Me.imgReset.Focus()
        bolLoadedData = True
        refreshFilter()
    End Sub


    Private Sub imgReset_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgReset.MouseHover
        ToolTipFiltro.SetToolTip(imgReset, "Annulla filtri")
    End Sub

End Class
