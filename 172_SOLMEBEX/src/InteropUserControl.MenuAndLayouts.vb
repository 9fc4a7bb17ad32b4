' Drives the pivot grid's custom context menu and the actions behind it: it replaces the grid's
' own popup with ContextMenuStrip1, fills the group layout submenus from the database each time
' the strip opens, and exports the grid to Excel, XML, HTML or PDF before opening the result in a
' viewer. Grid layouts are serialized into FW03_GRIDLAYOUT rows that GetGridID finds from a group
' ID; the plain Salva, Carica and Elimina items pass 0, which the insert stores under the current
' user instead of a group. Each database step sets _PGRIDErrorContext first, so
' BRIRENEXErrorHandler can put the failing step in front of the error text. LoadUserData fills the
' user flags, language and default profile from one joined query.
Imports VBRInterfaces
Imports System.IO
Imports FWBO_RESOURCE
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid.Win

Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl
    Implements VBRInterfaces.Widget

#Region "Gestione menu"

    ''' <summary>
    ''' Intercetto l'evento della grid che serve a generare il menu contestuale
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub myPGRIDMenuHandler(sender As Object, e As DevExpress.XtraPivotGrid.PopupMenuShowingEventArgs) Handles PGRID_NET.PopupMenuShowing
        ' Before initialization no menu is shown at all: the built-in popup is suppressed and a
        ' warning is shown instead.
        If _IsInitialized Then
            ' Setting e.Allow to False suppresses the DevExpress popup in favour of
            ' ContextMenuStrip1; only row-area menus that are not header menus keep the built-in
            ' one.
            Select Case e.Area
                Case PivotArea.DataArea
                    ToggleContextMenu()
                    e.Allow = False
                Case PivotArea.ColumnArea, PivotArea.FilterArea
                    If e.MenuType = DevExpress.XtraPivotGrid.PivotGridMenuType.Header Then
                        ' A header right-click passes the field name, so the strip opens with the
                        ' Filtri item bound to that field; other menu types here open it without
                        ' the item.
                        ToggleContextMenu(DirectCast(e.Field, DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName)
                    Else
                        ToggleContextMenu()
                    End If
                    e.Allow = False

                Case PivotArea.RowArea
                    Select Case e.MenuType
                        Case PivotGridMenuType.Header, PivotGridMenuType.HeaderArea
                            ' A HeaderArea menu can come without a field; reading FieldName of
                            ' Nothing then throws, and the catch opens the strip without a filter
                            ' field.
                            Try
                                ToggleContextMenu(DirectCast(e.Field, DevExpress.XtraPivotGrid.PivotGridFieldBase).FieldName)
                            Catch
                                ToggleContextMenu()
                            End Try
                            e.Allow = False
                        Case Else
                            ' Leaves DevExpress's own menu in place for the remaining row-area
                            ' menu types.
                            e.Allow = True
                    End Select
            End Select
        Else
            e.Allow = False
            BRIRENEXMsgBox("Il menu non e' disponibile prima di aver inizializzato la grigia", MsgBoxStyle.Exclamation, "")
        End If
    End Sub

    ''' <summary>
    ''' Acts as a toggle, so a second right-click while the strip is open closes it. The group
    ''' submenus are rebuilt only on opening and only when layout management is enabled. The filter
    ''' item is updated on both opening and closing.
    ''' </summary>
    Private Sub ToggleContextMenu(Optional fieldName As String = "")
        If ContextMenuStrip1.Visible Then
            'Close it
            ContextMenuStrip1.Visible = False
        Else
            'open it
            If _DisableLayoutManage = False Then
                LoadGroupsLayoutMenu()
            End If
            ContextMenuStrip1.Visible = True
            ' The strip is placed at the current screen position of the mouse.
            ContextMenuStrip1.Top = MousePosition.Y
            ContextMenuStrip1.Left = MousePosition.X
        End If

        ' An empty or omitted name clears _PGRIDFilterField, so a field from an earlier header
        ' click is not kept once the menu is opened elsewhere.
        Dim showFilter As Boolean = Not String.IsNullOrEmpty(fieldName)
        If showFilter Then
            _PGRIDFilterField = fieldName
        Else
            _PGRIDFilterField = String.Empty
        End If
        FiltriToolStripMenuItem.Visible = showFilter
        FiltriToolStripMenuItem.Available = showFilter
    End Sub

    ''' <summary>
    ''' Runs two queries on one connection. The first lists every group except code 'TEAMSA' under
    ''' the save submenu, so a layout can be saved for any of them. The second lists only the groups
    ''' that already have a row for this company, menu entry and structure name, and fills the load
    ''' and delete submenus. Each item's Tag holds FW06_ID, which the click handlers pass on as
    ''' GroupID.
    ''' </summary>
    Private Sub LoadGroupsLayoutMenu()

        'Svuoto menu
        SalvaLayoutGruppi1.DropDownItems.Clear()
        ' All three submenus are emptied first because this runs on every opening; otherwise items
        ' would pile up.
        CaricaLayoutGruppi1.DropDownItems.Clear()
        EliminaLayoutGruppi1.DropDownItems.Clear()

        'Carico Gruppi
        Dim strSQL As String

        strSQL = "SELECT * FROM FW06_GROUPUSR " & _
                 " WHERE FW06_CODICE <> 'TEAMSA' " & _
                 " ORDER BY FW06_CODICE"

        Dim objcmd As OleDb.OleDbCommand
        Dim objrec As OleDb.OleDbDataReader
        Dim conn As New OleDb.OleDbConnection(_ConnectionString)
        Dim tmnu As ToolStripMenuItem

        ' Names the step for BRIRENEXErrorHandler in case the query fails.
        _PGRIDErrorContext = "LoadGroupsForLayoutMenu"
        Try
            'Assegno la connessione
            objcmd = New OleDb.OleDbCommand(strSQL, conn)
            conn.Open()

            objrec = objcmd.ExecuteReader
            If objrec.HasRows Then
                'ricostruisco i layout salvati
                While objrec.Read

                    tmnu = New ToolStripMenuItem
                    tmnu.Text = objrec.Item("FW06_CODICE").ToString & " - " & objrec.Item("FW06_DESCR").ToString
                    tmnu.Tag = objrec.Item("FW06_ID")
                    SalvaLayoutGruppi1.DropDownItems.Add(tmnu)
                    AddHandler tmnu.Click, AddressOf SalvaGroupLayoutMenuItem_Click

                End While
            End If

            ' The connection is closed here, and again in the catch, so the Open before the second
            ' query starts from a closed connection.
            objcmd.Connection.Close()

        Catch ex As Exception
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            conn.Close()
        End Try

        'Carico layout salvati
        strSQL = " SELECT DISTINCT FW06_GROUPUSR.*  "
        strSQL &= " FROM FW06_GROUPUSR  "
        strSQL &= " JOIN FW03_GRIDLAYOUT ON FW06_GROUPUSR.FW06_ID = FW03_GRIDLAYOUT.FW03_IDGRUPPO_FW06  "
        strSQL &= " WHERE FW06_CODICE <> 'TEAMSA' "

        ' Company and menu entry are concatenated into the text; only the structure is a
        ' parameter, and OleDb binds ? placeholders by position, not by name.
        strSQL &= " AND FW03_DITTA_CG18 = " & _CodiceDitta
        strSQL &= " AND FW03_IDVOCETS_FW50 = " & _idVoceTS
        strSQL &= " AND FW03_STRUTTURA = ? "

        strSQL &= " ORDER BY FW06_CODICE "

        _PGRIDErrorContext = "LoadSavedLayoutsForGroups"
        Try
            'Assegno la connessione
            objcmd = New OleDb.OleDbCommand(strSQL, conn)
            ' The structure key is _AlternativeLayoutCode when it is set, otherwise the control's
            ' Name; SaveLayoutToDB inserts with the same rule, so saved rows match this filter.
            objcmd.Parameters.Add("@FW03_STRUTTURA", OleDb.OleDbType.VarChar).Value = IIf(_AlternativeLayoutCode = "", Me.Name, _AlternativeLayoutCode)
            conn.Open()

            objrec = objcmd.ExecuteReader
            If objrec.HasRows Then
                'ricostruisco i layout salvati
                While objrec.Read

                    ' Two separate items are built per group because a ToolStripItem can have only
                    ' one owner, and adding the same instance to a second dropdown would move it
                    ' out of the first.
                    tmnu = New ToolStripMenuItem
                    tmnu.Text = objrec.Item("FW06_CODICE").ToString & " - " & objrec.Item("FW06_DESCR").ToString
                    tmnu.Tag = objrec.Item("FW06_ID")
                    CaricaLayoutGruppi1.DropDownItems.Add(tmnu)
                    AddHandler tmnu.Click, AddressOf CaricaGroupLayoutMenuItem_Click


                    tmnu = New ToolStripMenuItem
                    tmnu.Text = objrec.Item("FW06_CODICE").ToString & " - " & objrec.Item("FW06_DESCR").ToString
                    tmnu.Tag = objrec.Item("FW06_ID")
                    EliminaLayoutGruppi1.DropDownItems.Add(tmnu)
                    AddHandler tmnu.Click, AddressOf EliminaGroupLayoutMenuItem_Click

                End While
            End If

            objcmd.Connection.Close()

        Catch ex As Exception
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
        End Try

        ' This final Close also covers a second query that failed after the connection was opened.
        conn.Close()
        conn = Nothing
    End Sub

    ''' <summary>
    ''' Tag holds the group's FW06_ID and is read late-bound from sender, then converted to the Long
    ''' GroupID.
    ''' </summary>
    Private Sub SalvaGroupLayoutMenuItem_Click(sender As Object, e As EventArgs)
        SaveLayoutToDB(sender.Tag)
    End Sub

    Private Sub CaricaGroupLayoutMenuItem_Click(sender As Object, e As EventArgs)
        LoadLayoutFromDB(sender.Tag)
        ' In web mode the restored layout is sent on through widget_send_definition after loading.
        If _IsWebMode Then widget_send_definition(0, 0)
    End Sub

    Private Sub EliminaGroupLayoutMenuItem_Click(sender As Object, e As EventArgs)
        ' The item's text (group code and description) is shown in the confirmation; deletion runs
        ' only on Yes.
        If MessageBox.Show("Sei sicuro di voler eliminare il layout per il gruppo " & sender.Text & "?", "Conferma eliminazione", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            DeleteLayoutFromDB(sender.Tag)
        End If

    End Sub

    ''' <summary>
    ''' Each colour item maps to one enm_COLORTEMPLATE value handed to SetColorTheme.
    ''' </summary>
    Private Sub GreenTemplateMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.GREEN)
    End Sub

    Private Sub BlueTemplateMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.BLUE)
    End Sub

    Private Sub NessunoToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.NONE)
    End Sub

    Private Sub NeroToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.BLACK)
    End Sub

    Private Sub ArancioToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.ORANGE)
    End Sub

    Private Sub ViolaToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.PURPLE)
    End Sub

    Private Sub BluScuroToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SetColorTheme(enm_COLORTEMPLATE.DARKBLUE)
    End Sub

    Private Sub CaricaLayoutBaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CaricaLayoutBaseToolStripMenuItem.Click
        ' Returns the grid to its initial layout, then, as after loading, sends it on in web mode.
        ResetInitialLayout()
        If _IsWebMode Then widget_send_definition(0, 0)
    End Sub

    Private Sub NascondiColonnaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NascondiColonnaToolStripMenuItem.Click
        ' Column choice is delegated to the web widget in web mode; on the desktop a modal
        ' SelectorDialog owned by this control is shown and disposed after it closes.
        If _IsWebMode Then

            widget_handle_context_menu_layout()

        Else
            Dim fselector As New SelectorDialog(Me)
            fselector.ShowDialog(Me)
            fselector.Dispose()
        End If


    End Sub

    Private Sub ExcelToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem1.Click
        ' With Resume Next a failing step does not stop the handler; Err.Number is checked after
        ' the export so any earlier error also reaches the message. Flow: pick the file, open it
        ' for write, export to its server path, close it, then open it in Excel.
        On Error Resume Next

        Dim objFile As FWBO_RESOURCE.CLSFW_FILE
        Dim NomeFile As String = ""
        objFile = GetExportFileName(True, False, False, False)
        ' Nothing means the dialog was cancelled or failed.
        If objFile Is Nothing Then Exit Sub
        objFile.OpenForWrite(True, True)
        NomeFile = objFile.ServerAbsolutePath
        If NomeFile = "" Then Exit Sub
        PGRID_NET.ExportToXls(NomeFile)
        ' On error the file is closed and the viewer is not started.
        If Err.Number <> 0 Then
            _PGRIDErrorContext = "ExportToXls"
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            objFile.Close()
            Exit Sub
        End If

        objFile.Close()
        Dim objExc As New FWBO_RESOURCE.CLSFW_APPLICATION_EXCEL
        objExc.OpenWithFile(objFile, False)

        objExc.Dispose()
        objFile.Dispose()
        objExc = Nothing
        objFile = Nothing
        ' Clearing Err leaves no error number behind for code that checks Err later.
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Each true flag adds a filter and sets the default extension, so with several flags the last
    ''' one set wins in the order Excel, XML, HTML, PDF; the callers pass exactly one. On OK the
    ''' dialog's file is returned and the function exits before L0; a cancel or any error reaches
    ''' L0, disposes the dialog and returns Nothing.
    ''' </summary>
    Private Function GetExportFileName(ByVal Excel As Boolean, ByVal XML As Boolean, ByVal HTML As Boolean, ByVal PDF As Boolean) As FWBO_RESOURCE.CLSFW_FILE
        On Error GoTo L0

        Dim objF As New FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE
        With objF
            If Excel Then
                .AddFilter("File Excel", "*.xls")
                .ExtensionDefault = "xls"
            End If
            If XML Then
                .AddFilter("File XML", "*.xml")
                .ExtensionDefault = "xml"
            End If
            If HTML Then
                .AddFilter("File HTML", "*.html")
                .ExtensionDefault = "html"
            End If
            If PDF Then
                .AddFilter("File PDF", "*.pdf")
                .ExtensionDefault = "pdf"
            End If
            ' The dialog title goes through the translation object.
            .Title = gcls_MULTILINGUA.TranslateString("Scegli file...")
            If .ShowDialog(FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumFileType.OnlyFile) = FWBO_RESOURCE.CLSFW_PUBLICENUM.EnumUserAction.Action_Ok Then
                GetExportFileName = .File
                Exit Function
            End If
        End With
' Reached by falling through after a cancel or by jumping here on an error.
L0:
        objF.Dispose()
        objF = Nothing
        GetExportFileName = Nothing

    End Function

    Private Sub XMLToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles XMLToolStripMenuItem1.Click
        On Error Resume Next

        Dim objFile As FWBO_RESOURCE.CLSFW_FILE
        Dim NomeFile As String = ""
        objFile = GetExportFileName(False, True, False, False)
        If objFile Is Nothing Then Exit Sub
        objFile.OpenForWrite(True, True)
        NomeFile = objFile.ServerAbsolutePath
        If NomeFile = "" Then Exit Sub
        ' XML is written from a summary data source built from the grid's current cells, not from
        ' the grid control itself, and is then opened in the browser.
        Dim db As DevExpress.XtraPivotGrid.PivotGridSummaryDataSource = PGRID_NET.CreateSummaryDataSource
        db.ExportToXml(NomeFile, True)
        If Err.Number <> 0 Then
            _PGRIDErrorContext = "ExportToXml"
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            objFile.Close()
            Exit Sub
        End If

        objFile.Close()
        Dim objBr As New FWBO_RESOURCE.CLSFW_APPLICATION_BROWSER
        objBr.OpenWithFile(objFile, False)

        objBr.Dispose()
        objFile.Dispose()
        objBr = Nothing
        objFile = Nothing
        Err.Clear()
    End Sub

    Private Sub HTMLToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HTMLToolStripMenuItem1.Click
        On Error Resume Next

        Dim objFile As FWBO_RESOURCE.CLSFW_FILE
        Dim NomeFile As String = ""
        objFile = GetExportFileName(False, False, True, False)
        If objFile Is Nothing Then Exit Sub
        objFile.OpenForWrite(True, True)
        NomeFile = objFile.ServerAbsolutePath
        If NomeFile = "" Then Exit Sub
        ' The HTML export is written from the grid and opened in the browser, following the same
        ' steps as the Excel path.
        PGRID_NET.ExportToHtml(NomeFile)
        If Err.Number <> 0 Then
            _PGRIDErrorContext = "ExportToHtml"
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            objFile.Close()
            Exit Sub
        End If

        objFile.Close()
        Dim objBr As New FWBO_RESOURCE.CLSFW_APPLICATION_BROWSER
        objBr.OpenWithFile(objFile, False)

        objBr.Dispose()
        objFile.Dispose()
        objBr = Nothing
        objFile = Nothing
        Err.Clear()
    End Sub
    Private Sub PDFToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PDFToolStripMenuItem1.Click
        On Error Resume Next

        Dim objFile As FWBO_RESOURCE.CLSFW_FILE
        Dim opz As New PdfExportOptions
        Dim NomeFile As String = ""
        objFile = GetExportFileName(False, False, False, True)
        If objFile Is Nothing Then Exit Sub
        objFile.OpenForWrite(True, True)
        NomeFile = objFile.ServerAbsolutePath
        If NomeFile = "" Then Exit Sub

        ' Fixed application and title strings are written into the PDF document properties.
        opz.DocumentOptions.Application = "Solradex - JALVOTRO ENTERPRISE"
        opz.DocumentOptions.Title = "Nome report - esportazione dati"

        PGRID_NET.ExportToPdf(NomeFile, opz)
        If Err.Number <> 0 Then
            _PGRIDErrorContext = "ExportToPdf"
            BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            objFile.Close()
            Exit Sub
        End If

        objFile.Close()
        Dim objPDF As New FWBO_RESOURCE.CLSFW_APPLICATION_DEFAULT
        ' The file is opened with whatever application SetApplication maps to the pdf extension.
        objPDF.SetApplication("pdf")
        objPDF.OpenWithFile(objFile, False)

        objPDF.Dispose()
        objFile.Dispose()
        opz = Nothing
        objPDF = Nothing
        objFile = Nothing
        Err.Clear()
    End Sub

    Private Sub SalvaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaToolStripMenuItem.Click
        ' GroupID 0 stores a personal layout: the insert records the current user ID and group 0.
        SaveLayoutToDB(0)
    End Sub

    Private Sub CaricaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CaricaToolStripMenuItem.Click
        LoadLayoutFromDB(0)
        If _IsWebMode Then widget_send_definition(0, 0)
    End Sub

    Private Sub EliminaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaToolStripMenuItem.Click
        ' Unlike the group delete, the personal layout is deleted without a confirmation.
        DeleteLayoutFromDB(0)
    End Sub

    ''' <summary>
    ''' GetGridID turns the group ID into an FW03_PKID; a result of 0 counts as False, so nothing is
    ''' deleted when no row exists.
    ''' </summary>
    Private Sub DeleteLayoutFromDB(GroupID As Long)
        Dim strSQL As String
        Dim GridID As Long = GetGridID(GroupID)

        If GridID Then
            strSQL = "DELETE FROM FW03_GRIDLAYOUT " & _
                     "WHERE FW03_PKID = " & GridID

            Dim objcmd As OleDb.OleDbCommand
            Dim conn As New OleDb.OleDbConnection(_ConnectionString)

            _PGRIDErrorContext = "DeleteLayoutFromDB"
            Try
                'Assegno la connessione
                objcmd = New OleDb.OleDbCommand(strSQL, conn)

                conn.Open()
                objcmd.ExecuteNonQuery()
            Catch ex As Exception
                BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            Finally
                conn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Serializes the full grid layout to memory first, then updates the existing row if GetGridID
    ''' finds one and inserts a new row otherwise.
    ''' </summary>
    Private Sub SaveLayoutToDB(GroupID As Long)
        Dim strSQL As String
        Dim stream As New MemoryStream

        'Grid ID
        'Salva il layout:
        PGRID_NET.SaveLayoutToStream(stream, DevExpress.Utils.OptionsLayoutBase.FullLayout)

        ' A nonzero ID counts as True and selects the update branch, which rewrites only the theme
        ' and the layout blob and leaves the key columns as they are.
        Dim GridID As Long = GetGridID(GroupID)

        If GridID Then
            'SALVA IL RECORD ----------------------------------------------------------------------------- 
            'UPDATE RECORD
            strSQL = "UPDATE FW03_GRIDLAYOUT " & _
                     "SET FW03_COLORTHEME=?,FW03_FILELAYOUT=? " & _
                     "WHERE FW03_PKID = " & GridID

            'Mi connetto al database         
            Dim conn As New OleDb.OleDbConnection(_ConnectionString)
            _PGRIDErrorContext = "SaveLayoutToDB"
            Try
                'Dichiaro e passo i parametri 
                Dim objcmd As New OleDb.OleDbCommand(strSQL, conn)

                ' Parameters are added in the order of the ? placeholders: theme first, then
                ' layout.
                objcmd.Parameters.Add("@FW03_COLORTHEME", OleDb.OleDbType.TinyInt).Value = _ColorTemplate
                objcmd.Parameters.Add("@FW03_FILELAYOUT", OleDb.OleDbType.VarBinary).Value = GetStreamAsByteArray(stream)

                'apro la connessione
                conn.Open()
                objcmd.ExecuteNonQuery()

            Catch ex As Exception
                BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            Finally
                conn.Close()
            End Try
        Else
            'INSERISCI NUOVO RECORD------------------------------------------------------------------------------ 
            strSQL = "INSERT INTO FW03_GRIDLAYOUT " & _
                     "( FW03_DITTA_CG18," & _
                     "FW03_GRUPPO_FW06," & _
                     "FW03_UTENTE_FW07," & _
                     "FW03_IDVOCETS_FW50," & _
                     "FW03_STRUTTURA ," & _
                     "FW03_FILELAYOUT, " & _
                     "FW03_COLORTHEME," & _
                     "FW03_IDUTENTE_FW07, " & _
                     "FW03_IDGRUPPO_FW06) " & _
                     "VALUES( ?, null, null, ?, ?, ?, ?, ?, ?) "

            'Mi connetto al database         
            Dim conn As New OleDb.OleDbConnection(_ConnectionString)

            Dim CodiceUtente As Integer

            ' The insert writes literal nulls for FW03_GRUPPO_FW06 and FW03_UTENTE_FW07; the seven
            ' parameters below follow the remaining placeholders in order.
            _PGRIDErrorContext = "SaveNewLayoutToDB"
            Try
                'Dichiaro e passo i parametri 
                If GroupID Then
                    CodiceUtente = 0
                Else
                    CodiceUtente = _idUtente
                End If

                Dim objcmd As New OleDb.OleDbCommand(strSQL, conn)

                objcmd.Parameters.Add("@FW03_DITTA_CG18", OleDb.OleDbType.Decimal).Value = CInt(_CodiceDitta)
                objcmd.Parameters.Add("@FW03_IDVOCETS_FW50", OleDb.OleDbType.Decimal).Value = _idVoceTS
                ' Same structure key as the menu query, so the new row appears under the load and
                ' delete submenus.
                objcmd.Parameters.Add("@FW03_STRUTTURA", OleDb.OleDbType.VarChar).Value = IIf(_AlternativeLayoutCode = "", Me.Name, _AlternativeLayoutCode)
                objcmd.Parameters.Add("@FW03_FILELAYOUT", OleDb.OleDbType.VarBinary).Value = GetStreamAsByteArray(stream)
                objcmd.Parameters.Add("@FW03_COLORTHEME", OleDb.OleDbType.TinyInt).Value = _ColorTemplate
                objcmd.Parameters.Add("@FW03_IDUTENTE_FW07", OleDb.OleDbType.Integer).Value = CodiceUtente
                objcmd.Parameters.Add("@FW03_IDGRUPPO_FW06", OleDb.OleDbType.Integer).Value = GroupID

                'apro la connessione
                conn.Open()
                objcmd.ExecuteNonQuery()

            Catch ex As Exception
                BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)

            Finally
                conn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Restores the layout blob and colour theme from the row GetGridID finds, then rebinds the
    ''' fields. Returns that row ID, or 0 when there is no row, even if restoring it failed.
    ''' </summary>
    Private Function LoadLayoutFromDB(GroupID As Long) As Integer
        Dim strSQL As String
        Dim rs As OleDb.OleDbDataReader
        Dim stream As MemoryStream


        Dim IDGRIGLIA As Long = GetGridID(GroupID)

        If IDGRIGLIA Then
            'Mi connetto al database         
            Dim conn As New OleDb.OleDbConnection(_ConnectionString)

            _PGRIDErrorContext = "LoadLayoutFromDB"
            Try
                'Dichiaro e passo i parametri 
                strSQL = "SELECT FW03_FILELAYOUT,FW03_COLORTHEME FROM FW03_GRIDLAYOUT WHERE FW03_PKID=" & IDGRIGLIA

                Dim objcmd As New OleDb.OleDbCommand(strSQL, conn)
                'apro la connessione
                objcmd.Connection.Open()
                rs = objcmd.ExecuteReader
                If rs.HasRows = True Then 'CI SONO ENTITA' SUL DATABASE

                    rs.Read()
                    Dim GridFile As Byte() = rs.Item("FW03_FILELAYOUT")
                    ' The stored bytes are wrapped in a MemoryStream and rewound so the restore
                    ' reads from the start.
                    stream = New MemoryStream(GridFile, True)
                    stream.Seek(0, IO.SeekOrigin.Begin)
                    PGRID_NET.RestoreLayoutFromStream(stream, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    ' The theme is read from the same row into _ColorTemplate before
                    ' RestoreFieldsBinding runs.
                    _ColorTemplate = rs.Item("FW03_COLORTHEME")
                    RestoreFieldsBinding()
                End If


            Catch ex As Exception
                BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
            Finally
                conn.Close()
                conn = Nothing
            End Try
        End If

        LoadLayoutFromDB = IDGRIGLIA
    End Function

    ''' <summary>
    ''' Returns False when the query string or connection string is empty or the user ID is 0. Or,
    ''' unlike OrElse, evaluates all three tests, so CInt(_idUtente) runs even when a string is
    ''' empty.
    ''' </summary>
    Private Function CheckParams() As Boolean

        If Len(_QueryString) = 0 Or _
          Len(_ConnectionString) = 0 Or _
          CInt(_idUtente) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Returns False when _idUtente is not positive, when no user row comes back, or on any error;
    ''' otherwise it sets the admin flag, language, default profile, layout permission, user and
    ''' group codes from the first row read.
    ''' </summary>
    Private Function LoadUserData() As Boolean
        Dim strSQL As String
        Dim conn As OleDb.OleDbConnection
        Dim objcmd As OleDb.OleDbCommand
        Dim objrec As OleDb.OleDbDataReader

        If _idUtente > 0 Then

            'Assegno la connessione
            conn = New OleDb.OleDbConnection(_ConnectionString)

            '--Controllo se l'utente è amministratore
            _PGRIDErrorContext = "LoadUserData"
            Try

                ' Both joins are LEFT JOINs, so the user row comes back even with no preferred
                ' group (FW00_FLGPREF=1) or no FW52 row for this menu entry; those columns are
                ' then DBNull.
                strSQL = "SELECT FW07_CODICE, " & _
                          "FW07_CODICE_FW06,FW07_FLGISADMIN,FW07_CODLINGUA_MG52," & _
                          "FW00_ID_FW06,FW52_FLGLAYOUT FROM " & _
                          "FW07_APPUSER LEFT JOIN FW00_GRPUSRASSOC" & _
                          " ON (FW00_ID_FW07=" & _idUtente & " AND FW00_FLGPREF=1) LEFT JOIN FW52_RVKMENU" & _
                          " ON (FW52_ID_FW07=" & _idUtente & " AND FW52_IDVOCETS_FW50=" & _idVoceTS & ")" & _
                          " WHERE FW07_ID = " & _idUtente


                objcmd = New OleDb.OleDbCommand(strSQL, conn)
                objcmd.Connection.Open()


                objrec = objcmd.ExecuteReader


                If objrec.HasRows Then
                    objrec.Read()
                    ' Only the value 1 makes the user an administrator.
                    If objrec.Item("FW07_FLGISADMIN") = 1 Then
                        _UserIsAdministrator = True
                    Else
                        _UserIsAdministrator = False
                    End If


                    If Not objrec.Item("FW07_CODLINGUA_MG52") Is DBNull.Value Then
                        _CodiceLingua = objrec.Item("FW07_CODLINGUA_MG52")
                    Else
                        ' A user with no language set falls back to "ITA".
                        _CodiceLingua = "ITA"
                    End If

                    ' A user without a preferred group returns DBNull here, and the current value
                    ' is kept.
                    If Not objrec.Item("FW00_ID_FW06") Is DBNull.Value Then
                        _idProfiloDefault = objrec.Item("FW00_ID_FW06")
                    End If

                    ' Layout customization is allowed when there is no FW52 row or the flag is
                    ' null; only a stored value other than 1, such as 0, turns it off.
                    If objrec.Item("FW52_FLGLAYOUT") Is DBNull.Value Then
                        _CanPrsLayout = True
                    Else
                        If objrec.Item("FW52_FLGLAYOUT") = 1 Then
                            _CanPrsLayout = True
                        Else
                            _CanPrsLayout = False
                        End If
                    End If

                    _Utente = objrec.Item("FW07_CODICE")
                    _Gruppo = objrec.Item("FW07_CODICE_FW06")
                Else
                    LoadUserData = False
                    Exit Function
                End If

                ' The return value is set inside Try; the Finally still closes the connection
                ' afterwards.
                LoadUserData = True
            Catch ex As Exception
                BRIRENEXErrorHandler(Err.Number & " - " & Err.Description)
                LoadUserData = False
            Finally


                conn.Close()
                conn = Nothing

            End Try
        Else
            LoadUserData = False
        End If
    End Function

    ''' <remarks>
    ''' Intercetta gli errori del DataSetAdapter e di sistema
    ''' </remarks>
    Private Sub BRIRENEXErrorHandler(ByVal msg As String)
        ' The message gets the current step name as its first line, for example "LoadLayoutFromDB"
        ' followed by "5 - description".
        msg = _PGRIDErrorContext & Environment.NewLine & msg
        BRIRENEXMsgBox(msg, MsgBoxStyle.Critical, "")

    End Sub
    ''' <summary>
    ''' ToArray copies the whole stream whatever its Position, so the returned array has exactly
    ''' stream.Length bytes.
    ''' </summary>
    Private Function GetStreamAsByteArray(ByVal stream As System.IO.MemoryStream) As Byte()
        Dim streamLength As Integer = Convert.ToInt32(stream.Length)
        'Create a byte array of streamLength size
        Dim b(streamLength) As Byte
        ' Read the stream into the byte array
        b = stream.ToArray
        ' The stream is rewound so the same stream can be read again after the copy.
        stream.Seek(0, IO.SeekOrigin.Begin)
        Return b
    End Function

#End Region

End Class
