Imports System.Windows.Forms

' Example for part 172_SOLMEBEX: does the VB6 host's part. It puts the pivot-grid control on a form,
' adds its fields (agents on the rows, years on the columns, the sum of the amounts in the cells) and
' gives it the rows of the host's query (here a few sample rows: the host's OLE DB provider for SQL
' Server is not to be had), prints the grouped table and shows it. "/html file" or "/pdf file" writes the table there.
Module Program

    <STAThread()> _
    Sub Main(ByVal args As String())
        Dim rows As New DataTable()
        rows.Columns.Add("AGENTE", GetType(String))
        rows.Columns.Add("ANNO", GetType(Integer))
        rows.Columns.Add("IMPORTO", GetType(Decimal))
        rows.Rows.Add("Rossi", 2023, 100D)
        rows.Rows.Add("Rossi", 2023, 50D)
        rows.Rows.Add("Rossi", 2024, 70D)
        rows.Rows.Add("Bianchi", 2024, 30D)
        rows.Rows.Add("Verdi", 2023, 12.5D)

        Dim form As New Form With {.Text = "SOLMEBEX", .Width = 640, .Height = 320}
        Dim pivot As New SOLMEBEX.InteropUserControl With {.Dock = DockStyle.Fill}
        form.Controls.Add(pivot)
        pivot.AddRowAreaField("AGENTE", "Agente")
        pivot.AddColumnAreaField("ANNO", "Anno")
        pivot.AddDataAreaField("IMPORTO", "Importo")
        Dim grid = CType(pivot.Controls.Find("PGRID_NET", True)(0), DevExpress.XtraPivotGrid.PivotGridControl)
        grid.DataSource = rows

        For r As Integer = 0 To grid.Cells.RowCount - 1
            Dim line As New Text.StringBuilder
            For c As Integer = 0 To grid.Cells.ColumnCount - 1
                Dim cell = grid.Cells.GetCellInfo(c, r)
                If c = 0 Then line.Append(If(cell.RowValueType = DevExpress.XtraPivotGrid.PivotGridValueType.GrandTotal, "Totale", CStr(cell.GetFieldValue(cell.RowField)))).Append(vbTab)
                line.Append(cell.DisplayText).Append(vbTab)
            Next
            Console.WriteLine(line.ToString())
        Next
        If args.Length = 2 AndAlso args(0) = "/html" Then grid.ExportToHtml(args(1))
        If args.Length = 2 AndAlso args(0) = "/pdf" Then
            ' The options of the control's Esportazione > PDF.
            Dim opz As New DevExpress.XtraPrinting.PdfExportOptions
            opz.DocumentOptions.Title = "Nome report - esportazione dati"
            grid.ExportToPdf(args(1), opz)
        End If
        Application.Run(form)
    End Sub

End Module
