' Loads the pivot grid hosted by this user control from an OLE DB query, applies its view,
' selection and customization options, colors it from a theme, and forwards row-value clicks.
' Initialize does the setup once, guarded by _IsInitialized, and Clear, ResetInitialLayout,
' ExpandAllRows, CollapseAllRows and SetColorTheme act on the grid only while that flag is set.
' Initialize saves a full-layout snapshot into _StandardLayoutStream before loading the default
' layout, and ResetInitialLayout later replays that snapshot and re-syncs the _FieldsList
' wrappers. Colors take two steps in a fixed order: LoadColorTheme reads them from the COM theme
' object into the colour fields, then ApplyColorTheme copies those fields onto the grid
' appearances.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.OleDb

Imports DevExpress
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraEditors

Imports VBRInterfaces

Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl
    'IMPLEMENTO L'INTERFACCIA IN MODO DA IMPLEMENTARE LE PROPRIETA STANDARD
    'PER TUTTI GLI OGGETTI CHE LA IMPLEMENTANO
    Implements Widget

    'PROPRIETA NON ESPOSTE

    'PROPRIETA DI APPEARANCE
    'PROPRIETA DI APPEARANCE.SELECTION
    'PROPRIETA DI OPTIONSVIEW
    'PROPRIETA DI OPTIONSCUSTOMIZATION


    'VARIABILI RELATIVE AD APPEARANCE

    Public Sub Initialize()

        widget_log_info("Initialize", "initialize called => " & _IsInitialized)
        If Not _IsInitialized Then
            ' Both checks run before any grid work, so a failed parameter check or user-data load
            ' leaves the grid untouched and shows a message instead.
            If CheckParams() Then
                If Not LoadUserData() Then
                    BRIRENEXMsgBox("Impossibile recuperare i dati utente", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                Try
                    widget_log_debug("Initialize", "initialization started")
                    InitTranslations()
                    ' The localizer is installed before the data is bound, so the grid's built-in
                    ' strings come from gcls_MULTILINGUA.
                    DevExpress.XtraPivotGrid.Localization.PivotGridLocalizer.Active = New MYPGRIDLocalizer(gcls_MULTILINGUA) With {.Log = AddressOf widget_log_debug}

                    Using cn As New OleDbConnection(_ConnectionString)
                        Using da As New OleDbDataAdapter(_QueryString, cn)
                            Using ds As New DataSet
                                ' Fill opens the closed connection itself and closes it again, so
                                ' the Using blocks only release the objects; the filled table
                                ' stays bound as the grid's DataSource.
                                da.Fill(ds, "myDataSet")
                                PGRID_NET.DataSource = ds.Tables("myDataSet")
                            End Using
                        End Using
                    End Using

                    PGRID_NET.Appearance.FieldValue.TextOptions.HAlignment = _FieldValueHAlign
                    PGRID_NET.Appearance.FieldValueTotal.TextOptions.HAlignment = _FieldValueTotalHAlign
                    PGRID_NET.Appearance.FieldValueGrandTotal.TextOptions.HAlignment = _FieldsValueGrandTotalHAlign

                    PGRID_NET.OptionsCustomization.AllowFilter = False

                    PGRID_NET.OptionsView.ShowRowGrandTotalHeader = _ShowRowGrandTotalHeader
                    PGRID_NET.OptionsView.ShowRowGrandTotals = _ShowRowGrandTotals
                    PGRID_NET.OptionsView.ShowRowTotals = _ShowRowTotals
                    PGRID_NET.OptionsView.ShowColumnGrandTotals = _ShowColumnGrandTotals
                    PGRID_NET.OptionsView.ShowColumnGrandTotalHeader = _ShowColumnGrandTotalHeader
                    PGRID_NET.OptionsView.ShowGrandTotalsForSingleValues = _ShowGrandTotalsForSingleValues
                    PGRID_NET.OptionsView.ShowDataHeaders = _ShowDataHeaders
                    PGRID_NET.OptionsView.ShowColumnHeaders = _ShowColumnHeaders
                    PGRID_NET.OptionsView.ShowFilterHeaders = _ShowFilterHeaders
                    PGRID_NET.OptionsView.ColumnTotalsLocation = _ColumnTotalsLocation

                    PGRID_NET.OptionsSelection.MultiSelect = _MultiSelect
                    PGRID_NET.OptionsSelection.EnableAppearanceFocusedCell = _EnableAppearanceFocusedCell

                    PGRID_NET.OptionsCustomization.AllowDrag = _AllowDragFieldHeaders
                    PGRID_NET.OptionsCustomization.AllowResizing = _AllowResizing

                    ' AUTO is resolved only here, by reading GridTheme from the COM theme object;
                    ' on failure the template falls back to BLACK. Once resolved, _ColorTemplate
                    ' is no longer AUTO, so later theme loads use the concrete value.
                    If _ColorTemplate = enm_COLORTEMPLATE.AUTO Then
                        _PGRIDErrorContext = "InitializeGetThemeFromFWBO_APPTHEMES"
                        Try
                            Dim PGRIDTheme As Object = CreateObject("FWBO_APPTHEMES.CLSFW_APPTHEMES")
                            If Not PGRIDTheme Is Nothing Then
                                _ColorTemplate = CType(PGRIDTheme.GridTheme, enm_COLORTEMPLATE)
                                PGRIDTheme = Nothing
                            End If
                        Catch ex As Exception
                            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
                            _ColorTemplate = enm_COLORTEMPLATE.BLACK
                        End Try
                    End If

                    ' LoadColorTheme must run before ApplyColorTheme, because the apply step only
                    ' copies the colour fields that the load step fills.
                    LoadColorTheme()
                    ApplyColorTheme()

                    ' The snapshot is taken after options and colors are set but before
                    ' LoadDefaultLayout, so ResetInitialLayout returns to this baseline rather
                    ' than to a stored layout.
                    _StandardLayoutStream = New IO.MemoryStream()
                    PGRID_NET.SaveLayoutToStream(_StandardLayoutStream, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    ' Rewinding lets the first RestoreLayoutFromStream read the snapshot from its
                    ' start.
                    _StandardLayoutStream.Seek(0, IO.SeekOrigin.Begin)

                    LoadDefaultLayout()

                    ' Selects the first row across every column: with ColumnCount 5 the rectangle
                    ' starts at (0,0) and has width 5 and height 1.
                    PGRID_NET.Cells.Selection = New Rectangle(New Point(0, 0), CType(New Point(PGRID_NET.Cells.ColumnCount, 1), Size))
                    widget_log_debug("Initialize", "initialization terminated")
                Catch ex As Exception
                    widget_log_error("Initialize", ex)
                    Exit Sub
                End Try
            Else
                BRIRENEXMsgBox("Parametri obbligatori non settati, non posso inizializzare la PGRID", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' When the parameter check fails or loading throws the method exits before the flag
            ' is set, as above, so a later call tries again.
            _IsInitialized = True
            widget_log_info("Initialize", "initialize end => " & _IsInitialized)
            ' The grid schema is sent only in web mode and only after the flag is set.
            If _IsWebMode Then
                widget_send_grid_schema()
            End If
        End If

    End Sub

    Public Sub Clear()

        widget_log_info("Initialize", "clear start => " & _IsInitialized)
        ' Clearing drops the fields, the data source and the wrapper list, and resets the flag so
        ' the next Initialize call rebuilds everything from scratch.
        If _IsInitialized Then
            widget_log_debug("Initialize", "clear started")
            PGRID_NET.Fields.Clear()
            PGRID_NET.DataSource = Nothing
            _FieldsList.Clear()
            _IsInitialized = False
            widget_log_debug("Initialize", "clear terminated")
            widget_clear_grid_schema()
        End If
        widget_log_info("Initialize", "clear end => " & _IsInitialized)

    End Sub

    Public Sub ResetInitialLayout()

        If _IsInitialized Then
            ' Restores the snapshot saved by Initialize, then rewinds the stream so a later reset
            ' can read it again.
            PGRID_NET.RestoreLayoutFromStream(_StandardLayoutStream, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            _StandardLayoutStream.Seek(0, IO.SeekOrigin.Begin)
            ' The wrappers in _FieldsList are re-synced so they describe the restored grid fields.
            RestoreFieldsBinding()
        End If

    End Sub

    ''' <summary>
    ''' Each grid field's FieldName must have an entry in _FieldsList. The wrapper takes the field's
    ''' caption, area, widths and visibility and is then bound to the new grid field object.
    ''' </summary>
    Private Sub RestoreFieldsBinding()

        Dim gridField As PivotGridField
        For Each gridField In PGRID_NET.Fields
            Dim fieldName As String = gridField.FieldName
            Dim pField As CLSFW_PFIELD = CType(_FieldsList(fieldName), CLSFW_PFIELD)
            pField.Caption = gridField.Caption
            pField.Area = CType(gridField.Area, enm_PAREA)
            pField.Width = gridField.Width
            pField.MinWidth = gridField.MinWidth
            pField.Visible = gridField.Visible
            ' If an editable field comes back from the layout without an editor, the editor of the
            ' field the wrapper was bound to before is reused, and this happens before BindField
            ' replaces that binding.
            If pField.AllowEdit AndAlso gridField.FieldEdit Is Nothing Then
                widget_log_warn("RestoreFieldsBinding", String.Format("{0}: FieldEdit null! Fixed using old value", fieldName))
                Dim oldField As PivotGridField = pField.GetBoundField()
                gridField.FieldEdit = oldField.FieldEdit
            End If
            pField.BindField(gridField)
            _FieldsList(fieldName) = pField
        Next

    End Sub

    Public Sub RefreshDati()
        PGRID_NET.RefreshData()
        widget_send_refresh_dati()
    End Sub

    ''' <summary>
    ''' The new query replaces _QueryString before the fill, so it is kept even if loading fails.
    ''' Unlike Initialize, the schema and refresh notifications are sent whatever _IsWebMode holds.
    ''' </summary>
    Public Sub LoadNewData(ByVal queryString As String)

        _PGRIDErrorContext = "PGRIDLoadNewData"
        Try
            Using cn As New OleDbConnection(_ConnectionString)
                _QueryString = queryString
                Using da As New OleDbDataAdapter(_QueryString, cn)
                    Using ds As New DataSet
                        da.Fill(ds, "myDataSet")
                        PGRID_NET.DataSource = ds.Tables("myDataSet")
                        widget_send_grid_schema()
                        widget_send_refresh_dati()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            ' On failure the error is reported and the grid only refreshes from the data source it
            ' already had.
            PGRID_NET.RefreshData()
        End Try

    End Sub

    Public Sub SaveLayout()
        SaveLayoutToDB(0)
    End Sub

    Public Sub LoadLayout()
        LoadLayoutFromDB(0)
    End Sub

    Public Sub ExpandAllRows()
        If _IsInitialized Then
            PGRID_NET.ExpandAllRows()
        End If
    End Sub

    Public Sub CollapseAllRows()

        If _IsInitialized Then
            ' BeginUpdate and EndUpdate batch the collapse and the re-expansion into one redraw.
            ' The empty Catch means EndUpdate still runs if either call throws.
            PGRID_NET.BeginUpdate()
            Try
                PGRID_NET.CollapseAllRows()
                ' When _FakeField holds non-blank text, all of that field's values are expanded
                ' again after the collapse.
                If Trim(_FakeField) <> "" Then
                    PGRID_NET.Fields(_FakeField).ExpandAll()
                End If
            Catch ex As Exception
            End Try
            PGRID_NET.EndUpdate()
        End If

    End Sub

    Friend Function BRIRENEXMsgBox(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As String = "") As MsgBoxResult

        ' The localized box is used when gcls_MULTILINGUA exists. If it is Nothing, or if the
        ' localized call raises an error, control reaches L0 and the standard MsgBox is shown
        ' instead.
        On Error GoTo L0
        If gcls_MULTILINGUA IsNot Nothing Then
            Return CType(gcls_MULTILINGUA.BRIRENEXMsgBox(Prompt, Buttons, Title), MsgBoxResult)
        End If
L0:
        Return MsgBox(Prompt, Buttons, Title)

    End Function

    Private Sub SetColorTheme(ByVal ColorTemplate As enm_COLORTEMPLATE)

        ' The template is always stored, but colors are loaded and applied only once initialized;
        ' before that, Initialize picks up the stored value.
        _ColorTemplate = ColorTemplate

        If _IsInitialized Then
            LoadColorTheme()
            ApplyColorTheme()
        End If
    End Sub

    Private Sub LoadColorTheme()
        _PGRIDErrorContext = "InitializeGetThemeFromFWBO_APPTHEMES"
        Try
            ' Each colour is read from the COM object for the current template as an OLE colour
            ' value and converted with ColorTranslator.FromOle. If a call throws, the colours
            ' already read keep their new values and the rest keep their old ones.
            Dim PGRIDTheme As Object = CreateObject("FWBO_APPTHEMES.CLSFW_APPTHEMES")
            If Not PGRIDTheme Is Nothing Then
                With PGRIDTheme
                    _HeaderColor = ColorTranslator.FromOle(.GridHeaderColor(_ColorTemplate))
                    _HeaderForeColor = ColorTranslator.FromOle(.GridHeaderFontColor(_ColorTemplate))
                    _OddRowColor = ColorTranslator.FromOle(.GridOddRowColor(_ColorTemplate))
                    _EvenRowColor = ColorTranslator.FromOle(.GridEvenRowColor(_ColorTemplate))
                    _BorderColor = ColorTranslator.FromOle(.GridBorderColor(_ColorTemplate))
                    _FooterColor = ColorTranslator.FromOle(.GridFooterColor(_ColorTemplate))
                    _HighLightColor = ColorTranslator.FromOle(.GridHighLightColor(_ColorTemplate))
                End With
                PGRIDTheme = Nothing
            End If
        Catch ex As Exception
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
        End Try
    End Sub

    Private Sub ApplyColorTheme()

        'Background tabelle headers
        PGRID_NET.Appearance.HeaderArea.BackColor = _HeaderColor
        ' Setting BackColor2 equal to BackColor gives a solid fill instead of a gradient; the same
        ' pairing is used for selected cells and field headers below.
        PGRID_NET.Appearance.HeaderArea.BackColor2 = _HeaderColor

        PGRID_NET.Appearance.FilterHeaderArea.BackColor = _HeaderColor
        PGRID_NET.Appearance.DataHeaderArea.BackColor = _HeaderColor

        PGRID_NET.Appearance.RowHeaderArea.BackColor = _HeaderColor
        PGRID_NET.Appearance.ColumnHeaderArea.BackColor = _HeaderColor

        PGRID_NET.Appearance.FieldValue.BackColor = _HeaderColor

        'Backcolor Grand Totals e Totals
        PGRID_NET.Appearance.FieldValueTotal.BackColor = _FooterColor
        ' Custom totals, totals and grand totals all share the footer colour.
        PGRID_NET.Appearance.CustomTotalCell.BackColor = _FooterColor
        PGRID_NET.Appearance.TotalCell.BackColor = _FooterColor
        PGRID_NET.Appearance.GrandTotalCell.BackColor = _FooterColor

        'HighLightBackColor celle selezionate
        PGRID_NET.Appearance.SelectedCell.BackColor = _HighLightColor
        PGRID_NET.Appearance.SelectedCell.BackColor2 = _HighLightColor

        'BorderStyles tabelle padre
        PGRID_NET.Appearance.HeaderGroupLine.BackColor = _BorderColor
        PGRID_NET.Appearance.FilterSeparator.BackColor = _BorderColor

        'Borderstyle celle padre
        PGRID_NET.Appearance.Cell.BorderColor = _BorderColor
        PGRID_NET.Appearance.TotalCell.BorderColor = _BorderColor
        PGRID_NET.Appearance.GrandTotalCell.BorderColor = _BorderColor

        'Borderstyle headers tabelle padre
        PGRID_NET.Appearance.RowHeaderArea.BorderColor = _BorderColor
        PGRID_NET.Appearance.DataHeaderArea.BorderColor = _BorderColor
        PGRID_NET.Appearance.ColumnHeaderArea.BorderColor = _BorderColor
        PGRID_NET.Appearance.FilterHeaderArea.BorderColor = _BorderColor

        'BackColor e ForeColor dei Field headers
        PGRID_NET.Appearance.FieldHeader.BackColor = _FooterColor
        PGRID_NET.Appearance.FieldHeader.BackColor2 = _FooterColor
        ' Field headers use the footer colour as background and the header foreground colour as
        ' text colour.
        PGRID_NET.Appearance.FieldHeader.ForeColor = _HeaderForeColor

    End Sub

    Public Function GetColorTheme() As enm_COLORTEMPLATE
        Return _ColorTemplate
    End Function


    '********************************************************************************
    '*** EVENTI
    '********************************************************************************

    Private Sub PGRID_NET_CustomDrawFieldHeader(ByVal sender As Object, ByVal e As PivotCustomDrawFieldHeaderEventArgs) Handles PGRID_NET.CustomDrawFieldHeader

        If e.Field.FieldName = _FakeField Then
            ' Marking the event handled suppresses the default drawing, so the header of the field
            ' named by _FakeField is not painted.
            e.Handled = True
        End If

    End Sub

    Private Sub PGRID_NET_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PGRID_NET.MouseClick

        Dim it As PivotGridHitInfo = PGRID_NET.CalcHitInfo(e.Location)
        ' A right-click on a data cell opens the context menu; clicks on value headers go through
        ' the branch below.
        If it.HitTest = PivotGridHitTest.Cell Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ToggleContextMenu("")
            End If
        ElseIf it.HitTest = PivotGridHitTest.Value Then
            Dim itv As PivotFieldValueHitInfo
            itv = it.ValueInfo
            ' Only plain values are handled, not totals; clicks on the expand button are left to
            ' the grid.
            If itv.ValueType = PivotGridValueType.Value AndAlso itv.ValueHitTest <> PivotGridValueHitTest.ExpandButton Then
                Dim tipo As PivotArea = itv.Field.Area
                Dim idx As Integer = itv.MinIndex
                ' lvls counts the fields above the clicked one. For example, a click on the second
                ' row field gives 1, and a click on the outermost field gives 0.
                Dim lvls As Integer = itv.GetHigherLevelFields.Length
                If tipo = PivotArea.RowArea Then
                    'DEVO RISALVARMI le propietà della row che è stata cliccata
                    _CurrentRowFieldName = itv.Field.FieldName
                    ' For row-area values, the clicked field name, value and field index are kept
                    ' in the _CurrentRow fields before the grid is asked to recalculate its
                    ' layout.
                    _CurrentRowFieldValue = itv.Value
                    _CurrentRowFieldIndex = itv.FieldIndex
                    PGRID_NET.LayoutChanged()
                End If
                ' The area, the first index covered by the clicked value and the level count are
                ' passed on for row and column values alike.
                HandleAreaClickEvent(tipo, idx, lvls)
            End If
        End If

    End Sub

End Class
