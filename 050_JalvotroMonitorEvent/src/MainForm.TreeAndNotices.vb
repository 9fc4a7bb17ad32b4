' Builds the main window's navigation tree and drives the notice grids and their deletion.
' initTree lists log files from up to four folders under fixed tree branches and adds one node per
' database, each with children named "grid1", "grid2" and, when DbHelper.HasWFO is true, "grid3".
' Those node names are the values held in selectedGrid and selectedDb that initGridView dispatches
' on. grid1 and grid3 both fill DataGridView1, and grid2 fills DataGridView2. Each delete path
' sets DbHelper.ConnectionString to the target database right before its queries and ends by
' calling initGridView, so the visible grid reloads with its previous sort restored.
Imports System.IO
Imports System.Text
Imports SolraDex.Interceptor.PropertyCodes

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Private Variables"

    'Variabile di configurazione dell'interceptor

#End Region


#Region "Private Functions"

    ''' <summary>
    ''' The old TreeNode objects are thrown away by Nodes.Clear, so the selection is kept only as
    ''' the selected node's text and its parent's text, and SearchNode uses that pair to reselect it
    ''' at the end. The database branch is rebuilt only when the list has at least one name, so
    ''' Nothing or an empty list leaves the earlier database nodes in place.
    ''' </summary>
    Private Sub initTree(database As ArrayList)

        Dim si As DirectoryInfo
        Dim siDataB As DirectoryInfo
        Dim siEdi As DirectoryInfo
        Dim selectedNode, selectedParentNode As String
        selectedNode = String.Empty
        selectedParentNode = String.Empty
        If Not TreeView1.SelectedNode Is Nothing Then
            selectedNode = TreeView1.SelectedNode.Text
            If (Not TreeView1.SelectedNode.Parent Is Nothing) Then
                selectedParentNode = TreeView1.SelectedNode.Parent.Text
            Else
                selectedParentNode = String.Empty
            End If
        End If

        ' Each folder falls back to basepath when its setting is empty. Only the pathLogDramelia
        ' folder and the confInt.PercorsoFileLog folder are created when missing. For the first
        ' two folders, a missing directory makes GetFiles throw inside the Try below.
        If Not String.IsNullOrEmpty(pathLogSB) Then
            siDataB = New DirectoryInfo(pathLogSB)
        Else
            siDataB = New DirectoryInfo(basepath)
        End If
        If Not String.IsNullOrEmpty(pathLog) Then
            si = New DirectoryInfo(pathLog)
        Else
            si = New DirectoryInfo(basepath)
        End If

        ' The Tmp string holds the same path that siEdi was built from, so Directory.Exists tests
        ' the folder that will later be listed.
        Dim pathLogDrameliaTmp As String
        If String.IsNullOrEmpty(pathLogDramelia) Then
            siEdi = New DirectoryInfo(basepath & "Dramelia\Log\")
            pathLogDrameliaTmp = basepath & "Dramelia\Log\"
        Else
            siEdi = New DirectoryInfo(pathLogDramelia)
            pathLogDrameliaTmp = pathLogDramelia
        End If
        If Not Directory.Exists(pathLogDrameliaTmp) Then
            My.Computer.FileSystem.CreateDirectory(pathLogDrameliaTmp)
        End If


        Dim fiB As FileInfo() = Nothing
        Dim fiErr As FileInfo() = Nothing
        Dim fiSB As FileInfo() = Nothing

        Dim si2 As DirectoryInfo
        Dim pathCercato2 As String
        If Not String.IsNullOrEmpty(confInt.PercorsoFileLog) Then
            si2 = New DirectoryInfo(confInt.PercorsoFileLog)
            pathCercato2 = confInt.PercorsoFileLog
        Else
            si2 = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\")
            pathCercato2 = AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\"
        End If

        If Not Directory.Exists(pathCercato2) Then
            My.Computer.FileSystem.CreateDirectory(pathCercato2)
        End If

        Dim fiInt As FileInfo() = Nothing
        Dim fiEdi As FileInfo() = Nothing
        ' A single Try covers all four listings. If an early GetFiles throws, the later arrays
        ' stay Nothing, and each branch below is cleared and refilled only when its own array is
        ' not Nothing. Example: if pathLog points to a missing folder, the first call throws, all
        ' four arrays stay Nothing, and every log branch keeps its previous children.
        Try
            fiB = si.GetFiles("LogMonitorEventi*", SearchOption.TopDirectoryOnly)
            Array.Sort(fiB, AddressOf CompareFileByName)
            fiErr = si.GetFiles("Error*", SearchOption.TopDirectoryOnly)
            Array.Sort(fiErr, AddressOf CompareFileByName)
            fiInt = si2.GetFiles("LogInterceptor*", SearchOption.TopDirectoryOnly)
            Array.Sort(fiInt, AddressOf CompareFileByName)
            fiEdi = siEdi.GetFiles("LogDramelia*", SearchOption.TopDirectoryOnly)
            Array.Sort(fiEdi, AddressOf CompareFileByName)

        Catch ex As Exception
            MessageBox.Show("Nessun file di log da visualizzare", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' The string indexer finds nodes by key, so these keys must match the designer's node
        ' names. An unknown key yields Nothing, and Expand would then throw a
        ' NullReferenceException.
        TreeView1.Nodes("nodeRootConnection").Expand()
        TreeView1.Nodes("nodeRoot").Expand()
        TreeView1.Nodes("nodeRootInt").Expand()
        TreeView1.Nodes("nodeRootDramelia").Expand()

        If Not fiB Is Nothing Then
            TreeView1.Nodes("nodeRoot").Nodes("nodeLog").Nodes("nodeLogApplication").Nodes.Clear()
            For Each foundFile As FileInfo In fiB
                ' Image index 7 is used for both the normal and the selected state, while error
                ' logs use 8. Every file node gets mnuLog, so the log context menu acts on
                ' whichever file node is clicked.
                Dim subdir As New TreeNode(foundFile.Name, 7, 7)
                subdir.ContextMenuStrip = mnuLog
                TreeView1.Nodes("nodeRoot").Nodes("nodeLog").Nodes("nodeLogApplication").Nodes.Add(subdir)
            Next
        End If

        If Not fiErr Is Nothing Then
            TreeView1.Nodes("nodeRoot").Nodes("nodeLog").Nodes("nodeLogError").Nodes.Clear()
            For Each foundFile As FileInfo In fiErr
                Dim subdir As New TreeNode(foundFile.Name, 8, 8)
                subdir.ContextMenuStrip = mnuLog
                TreeView1.Nodes("nodeRoot").Nodes("nodeLog").Nodes("nodeLogError").Nodes.Add(subdir)
            Next
        End If

        If Not fiInt Is Nothing Then
            TreeView1.Nodes("nodeRootInt").Nodes("nodeLogInt").Nodes.Clear()
            For Each foundFile As FileInfo In fiInt
                Dim subdir As New TreeNode(foundFile.Name, 7, 7)
                subdir.ContextMenuStrip = mnuLog
                TreeView1.Nodes("nodeRootInt").Nodes("nodeLogInt").Nodes.Add(subdir)
            Next
        End If

        If Not fiEdi Is Nothing Then
            TreeView1.Nodes("nodeRootDramelia").Nodes("nodeLogDramelia").Nodes.Clear()
            For Each foundFile As FileInfo In fiEdi
                Dim subdir As New TreeNode(foundFile.Name, 7, 7)
                subdir.ContextMenuStrip = mnuLog
                TreeView1.Nodes("nodeRootDramelia").Nodes("nodeLogDramelia").Nodes.Add(subdir)
            Next
        End If

        If Not database Is Nothing AndAlso database.Count > 0 Then

            TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes.Clear()
            For Each dbase As String In database
                ' The connection string is pointed at this database before DbHelper.HasWFO is read
                ' below, so each database gets its WorkFlow child according to its own connection.
                ' After the loop the connection is left on the last name in the list.
                DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & dbase & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)

                Dim tnDb As New TreeNode(dbase, 9, 9)
                Dim tnGrid1 As New TreeNode("Notifiche eventi", 10, 10)
                Dim tnimpexp As New TreeNode("Attività di Importazione/Esportazione", 10, 10)

                ' These Name values, not the displayed texts, are what initGridView, the delete
                ' handlers and ToolStripMenuItem1_Click compare against.
                tnGrid1.Name = "grid1"
                tnimpexp.Name = "grid2"
                TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes.Add(tnDb)
                ' The database node is found by the position of its name in the list, which
                ' matches the order in which the nodes were just added.
                TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes(database.IndexOf(dbase)).Nodes.Add(tnGrid1)
                tnGrid1.ContextMenuStrip = mnuDbase

                TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes(database.IndexOf(dbase)).Nodes.Add(tnimpexp)
                tnimpexp.ContextMenuStrip = mnuDbase
                If DbHelper.HasWFO Then
                    Dim tnGridWFO As New TreeNode("Notifiche eventi WorkFlow", 10, 10)
                    tnGridWFO.Name = "grid3"
                    TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes(database.IndexOf(dbase)).Nodes.Add(tnGridWFO)
                    tnGridWFO.ContextMenuStrip = mnuDbase
                End If
            Next

            ' Only the first database node is expanded. Nodes(0) exists here because the list was
            ' checked to be non-empty.
            TreeView1.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes(0).Expand()

            If Not String.IsNullOrEmpty(selectedNode) Then
                SearchNode(TreeView1.Nodes, selectedNode, selectedParentNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The view to load is chosen by the selectedGrid field, not by the parameter. nomeDb only
    ''' names the database to read and is stored into selectedDb at the end, even when the load
    ''' failed or selectedGrid matched nothing.
    ''' </summary>
    Private Sub initGridView(nomeDb As String)
        Dim gridSelected As String
        Dim TypeLog As String
        TypeLog = ""
        gridSelected = ""
        If Not String.IsNullOrEmpty(selectedGrid) Then
            gridSelected = selectedGrid
        End If

        If gridSelected.Equals("grid1") Then
            Try
                ' The sort column index and direction are saved only when a column is currently
                ' sorted. Otherwise the values from an earlier load remain in the fields and are
                ' reapplied. Example: column 3 sorted descending gives IndexSortColGrid1 = 3 and
                ' directionGrid1 = Descending, so after the reload Columns(3) is sorted descending
                ' again.
                If Not DataGridView1.SortedColumn Is Nothing Then
                    orderColGrid1 = DataGridView1.SortedColumn
                    IndexSortColGrid1 = DataGridView1.Columns.IndexOf(orderColGrid1)
                    directionGrid1 = DataGridView1.SortOrder
                End If
                readDataFromDb(nomeDb)
                ' Sort errors are swallowed here, so a saved column index that no longer fits the
                ' reloaded columns does not reach the outer Catch and is not reported as a
                ' connection error.
                Try
                    If directionGrid1 = SortOrder.Ascending Then
                        DataGridView1.Sort(DataGridView1.Columns(IndexSortColGrid1), System.ComponentModel.ListSortDirection.Ascending)
                    ElseIf directionGrid1 = SortOrder.Descending Then
                        DataGridView1.Sort(DataGridView1.Columns(IndexSortColGrid1), System.ComponentModel.ListSortDirection.Descending)
                    End If
                Catch ex As Exception
                End Try

                TypeLog = "Notifiche eventi"
                StatusBar1.Text = "Connesso a " & nomeDb & " visualizzazione " & TypeLog & "    (F5 = Refresh)"
            Catch e As Exception
                StatusBar1.Text = "Errore connessione!"
                MessageBox.Show(If(e.InnerException IsNot Nothing, e.InnerException.Message, e.Message))
                DataGridView1.DataSource = Nothing
            End Try
        ElseIf gridSelected.Equals("grid2") Then
            Try
                If Not DataGridView2.SortedColumn Is Nothing Then
                    orderColGrid2 = DataGridView2.SortedColumn
                    IndexSortColGrid2 = DataGridView2.Columns.IndexOf(orderColGrid2)
                    directionGrid2 = DataGridView2.SortOrder
                End If
                readDataImportFromDb(nomeDb)
                Try
                    If directionGrid2 = SortOrder.Ascending Then
                        DataGridView2.Sort(DataGridView2.Columns(IndexSortColGrid2), System.ComponentModel.ListSortDirection.Ascending)
                    ElseIf directionGrid2 = SortOrder.Descending Then
                        DataGridView2.Sort(DataGridView2.Columns(IndexSortColGrid2), System.ComponentModel.ListSortDirection.Descending)
                    End If
                Catch ex As Exception
                End Try
                TypeLog = "Attività di Importazione/Esportazione"
                StatusBar1.Text = "Connesso a " & nomeDb & " visualizzazione " & TypeLog & "    (F5 = Refresh)"

                ' Runs only for grid2, after the data is bound and the sort is restored.
                initImportColumnGrid()

            Catch e As Exception

                StatusBar1.Text = "Errore connessione!"
                MessageBox.Show(If(e.InnerException IsNot Nothing, e.InnerException.Message, e.Message))
                DataGridView2.DataSource = Nothing
            End Try
        ElseIf gridSelected.Equals("grid3") Then
            Try
                ' grid3 shares DataGridView1 and the grid1 sort fields, so a sort chosen in one of
                ' these two views carries over to the other.
                If Not DataGridView1.SortedColumn Is Nothing Then
                    orderColGrid1 = DataGridView1.SortedColumn
                    IndexSortColGrid1 = DataGridView1.Columns.IndexOf(orderColGrid1)
                    directionGrid1 = DataGridView1.SortOrder
                End If
                readDataWFOFromDb(nomeDb)
                Try
                    If directionGrid1 = SortOrder.Ascending Then
                        DataGridView1.Sort(DataGridView1.Columns(IndexSortColGrid1), System.ComponentModel.ListSortDirection.Ascending)
                    ElseIf directionGrid1 = SortOrder.Descending Then
                        DataGridView1.Sort(DataGridView1.Columns(IndexSortColGrid1), System.ComponentModel.ListSortDirection.Descending)
                    End If
                Catch ex As Exception
                End Try
                TypeLog = "Notifiche eventi WorkFlow"
                StatusBar1.Text = "Connesso a " & nomeDb & " visualizzazione Notifiche eventi WorkFlow (F5 = Refresh)"
            Catch e As Exception

                StatusBar1.Text = "Errore connessione!"
                MessageBox.Show(If(e.InnerException IsNot Nothing, e.InnerException.Message, e.Message))
                DataGridView1.DataSource = Nothing
            End Try
        End If

        If Not String.IsNullOrEmpty(nomeDb) Then
            selectedDb = nomeDb
        End If

    End Sub

    ''' <summary>
    ''' Checks the current selection before deleting: an empty selection stops here, and one row
    ''' versus several picks the wording of MsgPartenza. In grid1 and grid3, pulitoNotEly turns
    ''' False when column 4 reads "No" and pulitoNotEiy when column 7 reads "No". The loop exits
    ''' once both are False, because no later row can change the message. Example: row A has column
    ''' 4 = "No", row B has column 7 = "No", so both flags are False and the combined warning is
    ''' shown.
    ''' </summary>
    Private Sub EliminaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EliminaToolStripMenuItem1.Click

        Dim pulitoNotEly As Boolean = True
        Dim pulitoNotEiy As Boolean = True
        Dim dresult As DialogResult
        Dim MsgPartenza As String = ""
        If selectedGrid.Equals("grid1") Then
            If DataGridView1.SelectedRows.Count = 0 Then
                MessageBox.Show("Nessun record selezionato")
                Exit Sub
            ElseIf DataGridView1.SelectedRows.Count = 1 Then
                MsgPartenza = "Il record selezionato contiene"
            Else
                MsgPartenza = "Alcuni record contengono"
            End If
            For Each drv As DataGridViewRow In DataGridView1.SelectedRows
                If drv.Cells(4).Value.ToString() = "No" Then
                    pulitoNotEly = False
                End If
                If drv.Cells(7).Value.ToString() = "No" Then
                    pulitoNotEiy = False
                End If
                If (Not pulitoNotEly And Not pulitoNotEiy) Then
                    Exit For
                End If
            Next

        ElseIf selectedGrid.Equals("grid2") Then

            If DataGridView2.SelectedRows.Count = 0 Then
                MessageBox.Show("Nessun record selezionato")
                Exit Sub
            ElseIf DataGridView2.SelectedRows.Count = 1 Then
                MsgPartenza = "Il record selezionato contiene"
            Else
                MsgPartenza = "Alcuni record contengono"
            End If
            For Each drv As DataGridViewRow In DataGridView2.SelectedRows
                ' grid2 checks only column 10 for "Da Elaborare" and sets only pulitoNotEly, so
                ' this view can only produce the 'Singole' warning or the plain question.
                If drv.Cells(10).Value.ToString() = "Da Elaborare" Then
                    pulitoNotEly = False
                End If
            Next

        ElseIf selectedGrid.Equals("grid3") Then
            If DataGridView1.SelectedRows.Count = 0 Then
                MessageBox.Show("Nessun record selezionato")
                Exit Sub
            ElseIf DataGridView1.SelectedRows.Count = 1 Then
                MsgPartenza = "Il record selezionato contiene"
            Else
                MsgPartenza = "Alcuni record contengono"
            End If
            For Each drv As DataGridViewRow In DataGridView1.SelectedRows
                If drv.Cells(4).Value.ToString() = "No" Then
                    pulitoNotEly = False
                End If
                If drv.Cells(7).Value.ToString() = "No" Then
                    pulitoNotEiy = False
                End If
                If (Not pulitoNotEly And Not pulitoNotEiy) Then
                    Exit For
                End If
            Next
        End If

        ' Deletion runs only when the user answers Yes, whichever warning was shown.
        If (Not pulitoNotEly And Not pulitoNotEiy) Then
            dresult = MessageBox.Show(MsgPartenza & " entrambe le notifiche 'Singola' e 'Riepilogativa' NON ELABORATE, procedere comunque con l'eliminazine?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ElseIf (Not pulitoNotEly) Then
            dresult = MessageBox.Show(MsgPartenza & " notifiche 'Singole' NON ELABORATE, procedere comunque con l'eliminazine?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ElseIf (Not pulitoNotEiy) Then
            dresult = MessageBox.Show(MsgPartenza & " notifiche 'Riepilogative' NON ELABORATE, procedere comunque con l'eliminazine?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        Else
            dresult = MessageBox.Show("Eliminare i record selezionati ?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If

        If dresult = DialogResult.Yes Then
            deleteGridNotice()
        End If


    End Sub
    ''' <summary>
    ''' Builds an IN list from the column 0 values of the selected rows. The trailing comma is
    ''' removed before the closing parenthesis. Example: IDs 12 and 15 give "DELETE FROM
    ''' FW8I_MONLOGATT WHERE FW8I_ID IN (12,15)".
    ''' </summary>
    Private Sub deleteGridNotice()

        Dim strQuery As String
        Dim sFile As String
        Dim selectedDbase As String
        selectedDbase = ""
        sFile = ""
        ' dgReferenziata is used only to count the rows for the status message. It points to
        ' DataGridView2 for grid2 and to DataGridView1 otherwise.
        Dim dgReferenziata As DataGridView = DataGridView1
        Dim nCanc As Integer
        Dim sb As New StringBuilder

        If (selectedGrid.Equals("grid1") Or selectedGrid.Equals("grid3")) Then

            sb.Append("DELETE FROM FW8I_MONLOGATT WHERE FW8I_ID IN (")

            For Each dgRow As DataGridViewRow In DataGridView1.SelectedRows
                sb.Append(dgRow.Cells(0).Value.ToString())
                sb.Append(",")
            Next

            sb.Remove(sb.Length() - 1, 1)
            sb.Append(")")


        ElseIf selectedGrid.Equals("grid2") Then

            ' For grid2, one batch holds two statements. The IE4A_PREIMPORT rows whose
            ' IE4A_ID_IE49 matches the selected IDs are deleted before the IE49_TODO rows with
            ' those IDs.
            sb.Append("DELETE IE4A_PREIMPORT WHERE IE4A_ID_IE49 IN (")

            For Each dgRow As DataGridViewRow In DataGridView2.SelectedRows
                sb.Append(dgRow.Cells(0).Value.ToString())
                sb.Append(",")
            Next

            sb.Remove(sb.Length() - 1, 1)
            sb.Append(")")

            sb.AppendLine("DELETE IE49_TODO WHERE IE49_ID IN (")

            For Each dgRow As DataGridViewRow In DataGridView2.SelectedRows
                sb.Append(dgRow.Cells(0).Value.ToString())
                sb.Append(",")
            Next

            sb.Remove(sb.Length() - 1, 1)
            sb.Append(")")

            selectedGrid = "grid2"

        End If

        strQuery = sb.ToString()

        Try

            ' The connection targets selectedDb, which may differ from the last database that
            ' initTree left in DbHelper.
            DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & selectedDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)
            If (selectedGrid.Equals("grid2")) Then
                dgReferenziata = DataGridView2
            End If
            ' The count is taken before initGridView reloads the grid, because the reload replaces
            ' the rows and their selection.
            nCanc = dgReferenziata.SelectedRows.Count

            DbHelper.ExecuteNonQuery(CommandType.Text, strQuery)
            initGridView(selectedDb)

            StatusBar1.Text = "Rimossi " & nCanc & " record"

        Catch ex As Exception
            ' Failures go to the error log and the status bar, and the grid is not reloaded.
            writeErrorLog("Errore rimozione record: " & ex.Message & vbCrLf)
            StatusBar1.Text = "Errore rimozione record consultare il file di log"

        End Try


    End Sub
    ''' <summary>
    ''' Bulk-delete entry point from the tree. The database is taken from the parent node's text,
    ''' because the grid nodes sit directly under their database node. The delete routine is chosen
    ''' by the clicked node's Name. The grid those routines reload is still chosen by selectedGrid
    ''' inside initGridView.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click


        Dim db As String = TreeView1.SelectedNode.Parent.Text
        If selectedDb <> db Then
            selectedDb = db
        End If
        If Not String.IsNullOrEmpty(selectedDb) Then
            If TreeView1.SelectedNode.Name.Equals("grid1") Then

                Try
                    deleteAllNotice(selectedDb)
                    refreshServiceControl()
                Catch ex As Exception
                    writeErrorLog("Errore nell' eliminazione dei record: " & ex.ToString())
                End Try

            ElseIf TreeView1.SelectedNode.Name.Equals("grid2") Then

                Try
                    deleteAllNoticeImpExp(selectedDb)
                    refreshServiceControl()
                Catch ex As Exception
                    writeErrorLog("Errore nell' eliminazione dei record: " & ex.ToString())
                End Try

            ElseIf TreeView1.SelectedNode.Name.Equals("grid3") Then

                Try
                    deleteAllWFONotice(selectedDb)
                    refreshServiceControl()
                Catch ex As Exception
                    writeErrorLog("Errore nell' eliminazione dei record: " & ex.ToString())
                End Try

            End If


        End If

    End Sub

    Private Sub deleteAllNoticeImpExp(nomeDb As String)


        Dim strQuery As String
        Dim dresult As DialogResult
        Dim rows As Integer

        dresult = MessageBox.Show("Rimuovere tutte le notifiche elaborate nella  Lista elaborazione import\export del db " & nomeDb & "?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If dresult = DialogResult.Yes Then

            DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & nomeDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)
            strQuery = " DELETE FROM IE4A_PREIMPORT "
            strQuery += " WHERE ((SELECT IE49_INDSTATO FROM IE49_TODO "
            strQuery += "     WHERE IE49_ID = IE4A_ID_IE49) IN (90, 91, 92, 93, 98, 99)) "
            rows = CInt(DbHelper.ExecuteScalar(System.Data.CommandType.Text, strQuery))

            strQuery = " DELETE FROM IE49_TODO "
            strQuery += " WHERE IE49_INDSTATO  IN (90, 91, 92, 93, 98, 99) "
            strQuery += "   AND NOT EXISTS (SELECT TOP 1 1 FROM IE4A_PREIMPORT "
            strQuery += "                   WHERE IE49_ID = IE4A_ID_IE49)"

            rows = CInt(DbHelper.ExecuteScalar(System.Data.CommandType.Text, strQuery))
            initGridView(nomeDb)

        End If

    End Sub

    ''' <summary>
    ''' Counts notices that are valid and lack at least one of the two processed flags. When HasWFO
    ''' is true, registrations with a WorkFlow activation are left out through the LEFT JOIN and the
    ''' IS NULL test. The DELETE applies the same exclusion, so WorkFlow notices are left to
    ''' deleteAllWFONotice.
    ''' </summary>
    Private Sub deleteAllNotice(nomeDb As String)
        Dim strQuery As String
        DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & nomeDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)

        strQuery = "SELECT COUNT(*) FROM FW8I_MONLOGATT WITH (NOLOCK)
            INNER JOIN FW8H_MONREGISTRAZ WITH (NOLOCK) ON FW8I_ATTREG_FW8H = FW8H_ID  " & If(DbHelper.HasWFO, "LEFT JOIN FW8Y_ATTIVAZIONIWFO WITH (NOLOCK) ON FW8Y_ID_FW8H = FW8H_ID WHERE FW8Y_ID_FW8H IS NULL AND ", " WHERE ") & " (FW8I_FLGELABORATA = 0 OR FW8I_FLGELABRIEP = 0) and not (isnull(FW8I_INDVALIDA, 0) = 1) "

        Dim rows As Integer = CInt(DbHelper.ExecuteScalar(System.Data.CommandType.Text, strQuery))
        strQuery = "DELETE w FROM FW8I_MONLOGATT w 
                INNER JOIN FW8H_MONREGISTRAZ ON FW8I_ATTREG_FW8H = FW8H_ID " & If(DbHelper.HasWFO, " LEFT JOIN FW8Y_ATTIVAZIONIWFO ON FW8Y_ID_FW8H = FW8H_ID  ", "")
        Dim dresult As DialogResult

        ' If unprocessed notices exist and the user answers Yes, FW8I_FLGELABRIEP is ignored.
        ' Otherwise both flags must be 1. Rows with FW8I_INDVALIDA = 1 are deleted in every case,
        ' and valid rows with FW8I_FLGELABORATA = 0 are never deleted. Example: flags (1,0) with
        ' FW8I_INDVALIDA null are counted as unprocessed, deleted on Yes and kept on No.
        If rows > 0 Then
            dresult = MessageBox.Show("Alcune notifiche non sono state elaborate, rimuoverle comunque dal database " & nomeDb & "?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If dresult = DialogResult.Yes Then
                strQuery = strQuery & " WHERE (FW8I_FLGELABORATA = 1 or isnull(FW8I_INDVALIDA, 0) = 1) " & If(DbHelper.HasWFO, " AND FW8Y_ID_FW8H IS NULL ", "")
            Else
                strQuery = strQuery & " WHERE ((FW8I_FLGELABORATA = 1 AND FW8I_FLGELABRIEP = 1) or isnull(FW8I_INDVALIDA, 0) = 1) " & If(DbHelper.HasWFO, " AND FW8Y_ID_FW8H IS NULL ", "")
            End If

        Else
            strQuery = strQuery & " WHERE ((FW8I_FLGELABORATA = 1 AND FW8I_FLGELABRIEP = 1) or isnull(FW8I_INDVALIDA, 0) = 1) " & If(DbHelper.HasWFO, " AND FW8Y_ID_FW8H IS NULL ", "")
        End If

        If Not String.IsNullOrEmpty(nomeDb) Then
            DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & nomeDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)

            Try
                DbHelper.ExecuteNonQuery(System.Data.CommandType.Text, strQuery)
                StatusBar1.Text = "Eliminate notifiche elaborate su " & nomeDb & " !"
                initGridView(nomeDb)
            Catch ex As Exception
                writeErrorLog("Errore inaspettato :" & Chr(10) & ex.ToString())
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Mirrors deleteAllNotice for WorkFlow notices. The INNER JOIN on FW8Y_ATTIVAZIONIWFO limits
    ''' both the count and the DELETE to notices whose registration has an activation row.
    ''' </summary>
    Private Sub deleteAllWFONotice(nomeDb As String)
        Dim strQuery As String
        DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & nomeDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)

        strQuery = "SELECT COUNT(*) FROM FW8I_MONLOGATT  WITH (NOLOCK)
            INNER JOIN FW8H_MONREGISTRAZ  WITH (NOLOCK) ON FW8I_ATTREG_FW8H = FW8H_ID  
            INNER JOIN FW8Y_ATTIVAZIONIWFO  WITH (NOLOCK) ON FW8Y_ID_FW8H = FW8H_ID  
            WHERE (FW8I_FLGELABORATA = 0 OR FW8I_FLGELABRIEP = 0) and not (isnull(FW8I_INDVALIDA, 0) = 1) "
        Dim rows As Integer = CInt(DbHelper.ExecuteScalar(System.Data.CommandType.Text, strQuery))
        strQuery = "DELETE w FROM FW8I_MONLOGATT w 
            INNER JOIN FW8H_MONREGISTRAZ ON FW8I_ATTREG_FW8H = FW8H_ID  
            INNER JOIN FW8Y_ATTIVAZIONIWFO ON FW8Y_ID_FW8H = FW8H_ID "
        Dim dresult As DialogResult

        ' Same choice as in deleteAllNotice: Yes drops the FW8I_FLGELABRIEP requirement, and
        ' invalid rows are always deleted.
        If rows > 0 Then
            dresult = MessageBox.Show("Alcune notifiche non sono state elaborate, rimuoverle comunque dal database " & nomeDb & "?", "Avviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If dresult = DialogResult.Yes Then
                strQuery = strQuery & " WHERE FW8I_FLGELABORATA = 1 or isnull(FW8I_INDVALIDA, 0) = 1"
            Else
                strQuery = strQuery & " WHERE (FW8I_FLGELABORATA = 1 AND FW8I_FLGELABRIEP = 1) or isnull(FW8I_INDVALIDA, 0) = 1"
            End If

        Else
            strQuery = strQuery & " WHERE (FW8I_FLGELABORATA = 1 AND FW8I_FLGELABRIEP = 1) or isnull(FW8I_INDVALIDA, 0) = 1"
        End If

        If Not String.IsNullOrEmpty(nomeDb) Then
            DbHelper.ConnectionString = "Data Source=" & server & ";Initial Catalog=" & nomeDb & ";Uid=" & user & ";Pwd=" & crypt.DecryptData(pass)

            Try
                DbHelper.ExecuteNonQuery(System.Data.CommandType.Text, strQuery)
                StatusBar1.Text = "Eliminate notifiche elaborate su " & nomeDb & " !"
                initGridView(nomeDb)
            Catch ex As Exception
                writeErrorLog("Errore inaspettato :" & Chr(10) & ex.ToString())
            End Try

        End If

    End Sub

#End Region


End Class
