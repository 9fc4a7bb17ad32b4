' Turns events from the pivot grid PGRID_NET into the control's own events, each carrying a CLSFW_
' argument object built from the grid's event data. Most grid handlers do nothing until
' _IsInitialized is set, then cast the generic EventArgs to the specific pivot type, copy field
' names, values and appearance into the wrapper, and raise the matching event. Several handlers
' also change the grid itself: cell drawing bands value rows in alternating colors, filter changes
' restyle the field header font, width changes restore fixed widths, and scrolling snaps the left
' edge to data-field group boundaries. HandleAreaClickEvent and FireLeftTopCellChanged build
' per-level field/value lists, padding levels without a value with the "[Nothing]" marker. A click
' stores the current row field and value in control fields, and the scroll handler keeps state
' between calls in static locals.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports System.ComponentModel

Partial Public Class InteropUserControl
    Inherits UserControl

    'Funzione che recupera le caratteristiche della cella cliccata (chiamata nei metodi di evento)
    'Restituisce un'oggetto contente la collection degli attributi della cella 

    Private Sub HandleAreaClickEvent(ByVal area As DevExpress.XtraPivotGrid.PivotArea, ByVal clickIndex As Integer, ByVal levelCount As Integer)
        ' Reads the value of each field in the row or column area for the header at clickIndex,
        ' then raises PGRIDRowClick or PGRIDColumnClick; any exception, such as an index past the
        ' end of the area's fields, is logged and no event is raised.
        Try
            widget_log_debug("HandleAreaClickEvent", $"area = {area}, clickIndex = {clickIndex}, levelCount = {levelCount}")

            Dim args As New _
                CLSFW_PCLICKFIELDS()
            Dim fields As Collections.Generic.List(Of PivotGridField) = PGRID_NET.GetFieldsByArea(area)
            Dim fi As Integer

            ' The bound is inclusive, so levelCount is the zero-based index of the deepest clicked
            ' level: with three row fields and levelCount = 1 this reads fields 0 and 1, and the
            ' second loop pads field 2.
            For fi = 0 To levelCount
                Dim areaField As PivotGridField = fields(fi)
                Dim info As PivotCellEventArgs
                Dim value As Object

                ' Any cell in the clicked row or column carries the same area field values, so
                ' column 0 of row clickIndex is used for row headers and row 0 of column
                ' clickIndex for column headers.
                If area = PivotArea.RowArea Then
                    info = PGRID_NET.Cells.GetCellInfo(0, clickIndex)
                Else
                    info = PGRID_NET.Cells.GetCellInfo(clickIndex, 0)
                End If
                value = info.GetFieldValue(areaField)

                ' Pairs are added in area order, so the client receives the outer level first.
                args.AddItem(areaField.FieldName, value)
            Next fi

            ' For the case of the GrandTotal cell, which has no fields in area
            ' (row/col field count > level count)
            For fi = levelCount + 1 To fields.Count - 1
                Dim areaField As PivotGridField = fields(fi)

                ' A string marker rather than Nothing, so every area field name is still present
                ' for levels the clicked header (such as a total) does not reach.
                args.AddItem(areaField.FieldName, "[Nothing]")
            Next fi

            ' Every area other than the row area, not just the column area, raises the column
            ' event.
            If area = PivotArea.RowArea Then
                RaiseEvent PGRIDRowClick(args)
                widget_log_debug("HandleAreaClickEvent", "PGRIDRowClick event raised")
            Else
                RaiseEvent PGRIDColumnClick(args)
                widget_log_debug("HandleAreaClickEvent", "PGRIDColumnClick event raised")
            End If

        Catch ex As Exception
            widget_log_error("HandleAreaClickEvent", ex)
        End Try
    End Sub

    Public Overloads Sub myCellDoubleClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.CellDoubleClick

        ' Events arriving before the control is initialized are dropped without raising anything.
        If _IsInitialized Then
            Dim args As DevExpress.XtraPivotGrid.PivotCellEventArgs

            args = CType(e, DevExpress.XtraPivotGrid.PivotCellEventArgs)

            'Ottengo la collection di attributi relativa alla cella cliccata dall'utente                                    
            Dim cella As CLSFW_PCELLEVENT_ARGS = widget_get_cella(args.ColumnIndex, args.RowIndex, False)

            ' The cell is built here with False as the third argument of widget_get_cella, while a
            ' single click passes True; the double click does not update the current-row fields.
            RaiseEvent PGRIDCellDoubleClick(cella)

        End If
    End Sub

    Public Overloads Sub myCellClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.CellClick

        If _IsInitialized Then

            Dim args As PivotCellEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotCellEventArgs)

            Dim cella As CLSFW_PCELLEVENT_ARGS = widget_get_cella(args.ColumnIndex, args.RowIndex, True)

            ' The current row field and value are stored before raising, so client handlers for
            ' PGRIDCellClick already see them updated.
            _CurrentRowFieldName = cella.RowField
            _CurrentRowFieldValue = cella.RowFieldValue

            RaiseEvent PGRIDCellClick(cella)
        End If
    End Sub

    Public Sub myCustomCellDisplayTextHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.CustomCellDisplayText

        If _IsInitialized Then

            Try

                ' A cast failure or any other error is caught below and logged, so the grid keeps
                ' drawing even if this handler fails.
                Dim args As DevExpress.XtraPivotGrid.PivotCellDisplayTextEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotCellDisplayTextEventArgs)
                Dim myevent As New CLSFW_PCUSTOMCELLDISPLAYEVENT_ARGS()

                ' The original DevExpress arguments travel with the wrapper alongside the copied
                ' values.
                myevent.ObjectRef = e  'setto il reference all'event_args
                ' A missing field becomes an empty string and a missing row value becomes Nothing,
                ' so field names in the wrapper are never null.
                If args.DataField IsNot Nothing Then       'controllo che ci sia il collegamento ad un field
                    myevent.DataField = args.DataField.FieldName
                Else
                    myevent.DataField = ""
                End If

                If args.ColumnField Is Nothing Then       'controllo che ci sia il collegamento ad un field
                    myevent.ColumnField = ""
                Else
                    myevent.ColumnField = args.ColumnField.FieldName
                End If

                myevent.ColumnIndex = args.ColumnIndex
                If args.RowField Is Nothing Then       'controllo che ci sia il collegamento ad un field
                    myevent.RowField = ""
                    myevent.RowFieldValue = Nothing
                Else
                    myevent.RowField = args.RowField.FieldName
                    myevent.RowFieldValue = args.GetFieldValue(args.RowField)
                End If

                myevent.RowIndex = args.RowIndex
                myevent.RowValueType = args.RowValueType
                myevent.CellDisplayText = args.DisplayText
                myevent.CellValue = args.Value

                Dim mydrill As New CLSFW_PDRILLDOWNDATASOURCE
                ' A drill-down source for the records behind the cell is created on every
                ' display-text event and wrapped before raising.
                mydrill.ObjectRef = args.CreateDrillDownDataSource       'setto il reference all'event_args
                myevent.DrillDownDataSource = mydrill


                RaiseEvent PGRIDCustomCellDisplayText(myevent)

            Catch ex As Exception
                widget_log_error("myCustomCellDisplayTextHandler", ex)
            End Try

        End If
    End Sub

    Public Sub myFieldValueDisplayTextHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.FieldValueDisplayText

        If _IsInitialized Then

            ' Unlike the display-text handler above, nothing here is inside a Try, so an exception
            ' propagates back to the grid.
            Dim args As DevExpress.XtraPivotGrid.PivotFieldDisplayTextEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotFieldDisplayTextEventArgs)
            Dim myevent As New CLSFW_PFIELDVALUEDISPLAYEVENT_ARGS()

            myevent.ObjectRef = e  'setto il reference all'event_args
            myevent.DisplayText = args.DisplayText
            myevent.ValueType = args.ValueType

            '16/05/2011-----------------------------------------------
            'Nuove proprietà 

            If args.Field IsNot Nothing Then       'controllo che ci sia il collegamento ad un field
                myevent.DataField = args.Field.FieldName.ToString
                ' The grid's area value is cast directly to enm_PAREA, so the two enums rely on
                ' matching numbers; -1 is used when no field is attached.
                myevent.Area = CType(args.Field.Area, enm_PAREA)

            Else
                myevent.DataField = ""
                myevent.Area = CType(-1, enm_PAREA)
            End If

            RaiseEvent PGRIDFieldValueDisplayText(myevent)
        End If

    End Sub

    Public Sub myCustomDrawCellHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.CustomDrawCell

        If _IsInitialized Then

            Try

                Dim args As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs)
                Dim myevent As New CLSFW_PDRAWCELL_ARGS()

                myevent.ObjectRef = e  'setto il reference all'event_args'

                If args.DataField IsNot Nothing Then       'controllo che ci sia il collegamento ad un field
                    myevent.DataField = args.DataField.FieldName.ToString
                Else
                    myevent.DataField = ""
                End If

                myevent.RowValueType = args.RowValueType
                ' Colors are converted to OLE color integers before the banding below changes the
                ' appearance, so the event reports the colors the grid supplied.
                myevent.BackColor = ActiveXControlHelpers.GetOleColorFromColor(args.Appearance.BackColor)
                myevent.ForeColor = ActiveXControlHelpers.GetOleColorFromColor(args.Appearance.ForeColor)

                ' Only plain value rows that are not selected are banded; totals and selected
                ' cells keep the grid's colors.
                If (args.RowValueType = PivotGridValueType.Value And args.Selected = False) Then
                    ' Even row indexes take _OddRowColor and odd ones _EvenRowColor, so RowIndex 0
                    ' gets _OddRowColor and RowIndex 1 _EvenRowColor; IIf returns Object, hence
                    ' the CType.
                    Dim drColor = CType(IIf(args.RowIndex Mod 2 = 0, _OddRowColor, _EvenRowColor), System.Drawing.Color)
                    Dim FldColor As Color = drColor

                    args.Appearance.BackColor = FldColor
                    ' BackColor2 is set to the same color so the cell fills with one flat color,
                    ' and a white border separates the banded cells.
                    args.Appearance.BackColor2 = FldColor
                    args.Appearance.Options.UseBorderColor = True
                    args.Appearance.BorderColor = Color.White

                End If

                ' Text, value and font are read after the banding, from the same Appearance
                ' object.
                myevent.CellDisplayText = args.DisplayText
                myevent.CellValue = args.Value

                myevent.Focused = args.Focused
                myevent.FontName = args.Appearance.Font.FontFamily.Name
                ' CInt rounds the point size to the nearest integer with ties to even, so 8.25
                ' becomes 8 and 9.5 becomes 10.
                myevent.FontSize = CInt(args.Appearance.Font.Size)
                ' The font style flags are cast directly, so enm_PFONTSTYLES relies on the same
                ' bit values as FontStyle.
                myevent.FontStyle = CType(args.Appearance.Font.Style, enm_PFONTSTYLES)
                myevent.TextHAlign = args.Appearance.TextOptions.HAlignment

                RaiseEvent PGRIDCustomDrawCell(myevent)

            Catch ex As Exception
                widget_log_error("myCustomDrawCellHandler", ex)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Wraps drawing data for a field header value the same way as cell drawing, but without
    ''' changing the grid's appearance and without a value type or cell value.
    ''' </summary>
    Public Sub myCustomDrawFieldValueHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        If _IsInitialized Then

            Try

                Dim args As DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs)
                Dim myevent As New CLSFW_PDRAWVALUE_ARGS()

                myevent.ObjectRef = e  'setto il reference all'event_args'
                If args.Field IsNot Nothing Then       'controllo che ci sia il collegamento ad un field
                    myevent.DataField = args.Field.FieldName.ToString
                Else
                    myevent.DataField = ""
                End If
                myevent.BackColor = ActiveXControlHelpers.GetOleColorFromColor(args.Appearance.BackColor)
                myevent.ForeColor = ActiveXControlHelpers.GetOleColorFromColor(args.Appearance.ForeColor)
                myevent.ValueDisplayText = args.DisplayText
                myevent.FontName = args.Appearance.Font.FontFamily.Name
                myevent.FontSize = CInt(args.Appearance.Font.Size)
                myevent.FontStyle = CType(args.Appearance.Font.Style, enm_PFONTSTYLES)
                myevent.TextHAlign = args.Appearance.TextOptions.HAlignment

                RaiseEvent PGRIDCustomDrawFieldValue(myevent)

            Catch ex As Exception
                widget_log_error("myCustomDrawFieldValueHandler", ex)

            End Try
        End If

    End Sub

    Public Sub myEditValueChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.EditValueChanged

        If _IsInitialized Then
            ' No Try here, and args.Editor is used without a null check, so a failure propagates
            ' to the grid.
            Dim args As DevExpress.XtraPivotGrid.EditValueChangedEventArgs = CType(e, DevExpress.XtraPivotGrid.EditValueChangedEventArgs)
            Dim myevent As New CLSFW_PEDITVALUE_ARGS()

            myevent.ObjectRef = e  'setto il reference all'event_args'

            Dim col As PivotGridField = args.DataField
            If col IsNot Nothing Then       'controllo che ci sia il collegamento ad un field
                myevent.DataField = col.FieldName.ToString
            Else
                myevent.DataField = String.Empty
            End If

            Dim col_col As PivotGridField = args.ColumnField
            If col_col Is Nothing Then       'controllo che ci sia il collegamento ad un field
                myevent.ColumnField = String.Empty
            Else
                myevent.ColumnField = col_col.FieldName
            End If

            Dim col_row As PivotGridField = args.RowField

            If col_row Is Nothing Then       'controllo che ci sia il collegamento ad un field
                myevent.RowField = String.Empty
                myevent.RowFieldValue = Nothing
            Else
                myevent.RowField = col_row.FieldName
                ' The row field's value is taken for the edited cell, so the client can tell which
                ' row the edit belongs to.
                myevent.RowFieldValue = args.GetFieldValue(col_row)
            End If

            ' Field indexes are copied alongside the names, for clients that locate fields by
            ' position.
            myevent.RowFieldIndex = args.RowFieldIndex
            myevent.ColumnFieldIndex = args.ColumnFieldIndex
            myevent.EditorText = args.Editor.Text
            myevent.EditValue = args.Editor.EditValue

            '22/04/2011----------------------------------------------
            '22/04/2011 aggiunto drill sulla cella
            Dim mydrill As New CLSFW_PDRILLDOWNDATASOURCE
            mydrill.ObjectRef = args.CreateDrillDownDataSource       'setto il reference all'event_args
            myevent.DrillDownDataSource = mydrill

            RaiseEvent PGRIDEditValueChanged(myevent)

        End If

    End Sub

    Public Sub myFieldFilterChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.FieldFilterChanged

        If _IsInitialized Then
            ' args.Field is used without a null check; a Nothing field would throw here, since
            ' there is no Try.
            Dim args As DevExpress.XtraPivotGrid.PivotFieldEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotFieldEventArgs)

            'Creo e setto l'event_args per lanciare ActiveX Event al client

            Dim FieldFilterEventArgs As New CLSFW_PFIELDEVENT_ARGS()
            Dim fld = args.Field
            FieldFilterEventArgs.FieldName = fld.FieldName
            Dim myfiltervalues As New CLSFW_PFILTERVALUES()
            ' Three lists are passed: the filter's Values, the excluded values and the included
            ' values, each with its own count.
            myfiltervalues.SetValues(fld.FilterValues.Values)

            FieldFilterEventArgs.FilterValues = myfiltervalues
            FieldFilterEventArgs.FilterValuesCount = fld.FilterValues.Count()

            Dim myfilteredvalues As New CLSFW_PFILTERVALUES()
            myfilteredvalues.SetValues(fld.FilterValues.ValuesExcluded)
            FieldFilterEventArgs.FilterValuesExcluded = myfilteredvalues
            FieldFilterEventArgs.FilterValuesExcludedCount = fld.FilterValues.ValuesExcluded.Length

            Dim myselectedvalues As New CLSFW_PFILTERVALUES()
            myselectedvalues.SetValues(fld.FilterValues.ValuesIncluded)
            FieldFilterEventArgs.FilterValuesIncluded = myselectedvalues
            FieldFilterEventArgs.FilterValuesIncludedCount = fld.FilterValues.ValuesIncluded.Length

            '11/5/2011-------------------------------------
            'aggiunta gestione "indicatore" filtro
            If IsFiltered(fld) Then
                'font in grassetto e corsivo
                fld.Appearance.Header.Font = New Font(fld.Appearance.Header.Font, FontStyle.Bold Or FontStyle.Italic)
            Else
                'font normale 
                fld.Appearance.Header.Font = New Font(fld.Appearance.Header.Font, FontStyle.Regular)
            End If
            '---------------------------------------------

            RaiseEvent PGRIDFieldFilterChanged(FieldFilterEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' True when an explicit filter is set, or when the field has null values while blanks are
    ''' hidden, because hiding blanks also removes rows.
    ''' </summary>
    Private Function IsFiltered(pgField As PivotGridField) As Boolean
        'Returns whether the Pivot Grid Field is filtered.
        Return (pgField.FilterValues.HasFilter) _
            OrElse (pgField.HasNullValues AndAlso Not pgField.FilterValues.ShowBlanks)
    End Function

    Public Sub myLeftTopCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.LeftTopCellChanged
        ' Static locals keep their values between calls: ultimoResto holds the offset of the last
        ' snap, and saltaEvento, when True, suppresses one firing in the multi-field branch.
        Static ultimoResto As Integer
        Static saltaEvento As Boolean

        Try
            ' Scroll events are raised only after initialization and while _AllowScrollEvent is
            ' set.
            If _IsInitialized And _AllowScrollEvent Then
                Dim args As DevExpress.XtraPivotGrid.PivotLeftTopCellChangedEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotLeftTopCellChangedEventArgs)

                If _HorizontalScrollType = enm_HSCROLLTYPE.COLUMNAREA Then
                    Dim newX As Integer = args.NewValue.X
                    Dim newCoord As Point
                    Dim dataFieldsCount As Integer = PGRID_NET.GetFieldsByArea(PivotArea.DataArea).Count
                    Dim resto As Integer

                    ' With several data fields, each column group spans dataFieldsCount columns;
                    ' the new left column is snapped to a multiple of that count in the scroll
                    ' direction.
                    If dataFieldsCount > 1 Then
                        PGRID_NET.BeginUpdate()
                        resto = newX Mod dataFieldsCount
                        If resto <> 0 Then
                            ' Example with 3 data fields: scrolling right from 3 to 4 gives 4 Mod
                            ' 3 = 1 and resto = 2, so X becomes 6; scrolling left from 6 to 5
                            ' gives 5 Mod 3 = 2 and resto = -2, so X becomes 3.
                            resto = CInt(IIf(args.NewValue.X > args.OldValue.X, dataFieldsCount - resto, -resto))
                            newCoord = New Point(args.NewValue.X + resto, args.NewValue.Y)
                            PGRID_NET.LeftTopCoord = newCoord
                            ultimoResto = resto
                            ' After a snap this call raises no client event; the offset kept in
                            ' ultimoResto is used to correct the old X when a later call reaches
                            ' an aligned column.
                            saltaEvento = True
                        End If

                        If Not saltaEvento Then
                            FireLeftTopCellChanged(args, ultimoResto)
                            ultimoResto = 0
                            saltaEvento = Not saltaEvento
                        End If
                        ' The flag is flipped here on every pass, so a True flag on entry blocks
                        ' the firing once and is then cleared, while a snap or a firing leaves it
                        ' False.
                        saltaEvento = Not saltaEvento
                        ' BeginUpdate and EndUpdate are both reached unless an exception occurs
                        ' between them.
                        PGRID_NET.EndUpdate()
                    Else
                        FireLeftTopCellChanged(args, 0)
                        saltaEvento = Not saltaEvento
                    End If
                Else
                    FireLeftTopCellChanged(args, 0)
                    saltaEvento = Not saltaEvento
                End If
            End If
        Catch ex As Exception
            widget_log_error("myLeftTopCellChanged", ex)
        End Try
    End Sub

    Private Sub FireLeftTopCellChanged(ByVal myevent As DevExpress.XtraPivotGrid.PivotLeftTopCellChangedEventArgs, Optional ByVal resto As Integer = 0)
        Dim scrollArgs As New CLSFW_PSCROLLEVENT_ARGS()
        Dim newCoord As New CLSFW_PCELLCOORD()
        Dim oldCoord As New CLSFW_PCELLCOORD()
        Dim colField As PivotGridField
        Dim rowField As PivotGridField

        newCoord.X = myevent.NewValue.X
        newCoord.Y = myevent.NewValue.Y
        scrollArgs.NewValue = newCoord

        ' resto is added back to the old X, so the reported old position is the grid's position
        ' before the snap, not the intermediate one.
        oldCoord.X = myevent.OldValue.X + resto
        oldCoord.Y = myevent.OldValue.Y
        scrollArgs.OldValue = oldCoord

        ' Column and row values are filled in separate Try blocks, so a failure in one is logged
        ' while the other and the event still go ahead.
        Try
            ' Only the field at index 0 of the column area is reported.
            colField = PGRID_NET.GetFieldByArea(PivotArea.ColumnArea, 0)
            scrollArgs.ColumnFieldValue = PGRID_NET.GetFieldValue(colField, myevent.NewValue.X)
            scrollArgs.ColumnOldFieldValue = PGRID_NET.GetFieldValue(colField, myevent.OldValue.X + resto)
        Catch ex As Exception
            widget_log_error("FireLeftTopCellChanged 1", ex)
        End Try

        Try
            rowField = PGRID_NET.GetFieldByArea(PivotArea.RowArea, 0)
            scrollArgs.RowFieldValue = PGRID_NET.GetFieldValue(rowField, myevent.NewValue.Y)

            Dim allRowValues As New CLSFW_PCLICKFIELDS()
            Dim fi As Integer = 0
            ' levelCount is the number of row fields of the cell at the new top-left; the loops
            ' run to levelCount - 1 because this is a count, unlike the inclusive index in
            ' HandleAreaClickEvent.
            Dim levelCount As Integer = PGRID_NET.Cells.GetCellInfo(myevent.NewValue.X, myevent.NewValue.Y).GetRowFields().Length

            For fi = 0 To levelCount - 1
                Dim areaField As PivotGridField = PGRID_NET.GetFieldsByArea(PivotArea.RowArea)(fi)
                allRowValues.AddItem(areaField.FieldName, PGRID_NET.Cells.GetCellInfo(myevent.NewValue.X, myevent.NewValue.Y).GetFieldValue(areaField))
            Next fi

            For fi = levelCount To PGRID_NET.GetFieldsByArea(PivotArea.RowArea).Count - 1
                Dim areaField As PivotGridField = PGRID_NET.GetFieldsByArea(PivotArea.RowArea)(fi)
                ' Row fields deeper than the cell's level get the same "[Nothing]" marker as in
                ' HandleAreaClickEvent.
                allRowValues.AddItem(areaField.FieldName, "[Nothing]")
            Next fi

            scrollArgs.AllRowFieldValues = allRowValues
        Catch ex As Exception
            widget_log_error("FireLeftTopCellChanged 2", ex)
        End Try

        RaiseEvent PGRIDLeftTopCellChanged(scrollArgs)
    End Sub

    Private Sub FieldWidthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PGRID_NET.FieldWidthChanged

        If _IsInitialized Then
            Dim args As DevExpress.XtraPivotGrid.PivotFieldEventArgs = CType(e, DevExpress.XtraPivotGrid.PivotFieldEventArgs)
            ' The wrapper is looked up by field name; for a fixed-width field the width is put
            ' back to _FixedWidth, undoing the resize, but the event is still raised.
            Dim row_field As CLSFW_PFIELD = Field(args.Field.FieldName)
            If row_field.IsFixedWidth Then
                args.Field.Width = row_field._FixedWidth
            End If

            'Creo e setto l'event_args per lanciare ActiveX Event al client

            Dim FieldWidthEventArgs As New CLSFW_PFIELDEVENT_ARGS()
            FieldWidthEventArgs.FieldName = args.Field.FieldName
            RaiseEvent PGRIDFieldWidthChanged(FieldWidthEventArgs)
        End If

    End Sub

    'Aggiunta 23/04/2011 visualizzo/nascondo alcune voci del menu contestuale
    Private Sub myContextMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opening

        ' Layout items are enabled and shown on every opening before the restrictions below are
        ' applied, so flags changed between openings take effect.
        If _IsInitialized Then
            ContextMenuStrip1.Items("LayoutMenuItem").Enabled = True
            ContextMenuStrip1.Items("LayoutMenuItem").Visible = True
            ToolStripSeparator1.Visible = True
            ' The ToolStripItemCollection string indexer ignores case, so "LayoutmenuItem" finds
            ' the same item as "LayoutMenuItem".
            Dim myTools As ToolStripMenuItem = CType(ContextMenuStrip1.Items("LayoutmenuItem"), ToolStripMenuItem)
            myTools.DropDownItems("NascondiColonnaToolStripMenuItem").Enabled = True

            ' _DisableLayoutManage hides the whole layout menu and its separator; _CanPrsLayout
            ' only disables it, leaving it visible.
            If _DisableLayoutManage = True Then
                ContextMenuStrip1.Items("LayoutMenuItem").Enabled = False
                ContextMenuStrip1.Items("LayoutMenuItem").Visible = False
                ToolStripSeparator1.Visible = False
            End If

            If _CanPrsLayout = False Then
                ContextMenuStrip1.Items("LayoutMenuItem").Enabled = False
            End If

            ' Only the hide-column entry inside the layout submenu is disabled here; the rest of
            ' the submenu keeps the state set above.
            If _DisableAdvancedLayout = True Then
                myTools.DropDownItems("NascondiColonnaToolStripMenuItem").Enabled = False
            End If

        End If

    End Sub


End Class
