Imports DevExpress.XtraPivotGrid
Imports SOLMEBEX

''' <summary>The pivot-grid control (172, SOLMEBEX) as its host drives it.</summary>
Public Class PivotGridTests

    <Fact>
    Public Sub PivotGroupsTheGivenRowsAndReportsTheClickedCell()
        Dim rows As New DataTable()
        rows.Columns.Add("AGENTE", GetType(String))
        rows.Columns.Add("ANNO", GetType(Integer))
        rows.Columns.Add("IMPORTO", GetType(Decimal))
        rows.Rows.Add("Rossi", 2023, 100D)
        rows.Rows.Add("Rossi", 2023, 50D)
        rows.Rows.Add("Rossi", 2024, 70D)
        rows.Rows.Add("Bianchi", 2024, 30D)
        rows.Rows.Add("Bianchi", 2024, 5D)

        Using host As New Form()
            Dim pivot As New InteropUserControl() With {.Dock = DockStyle.Fill}
            host.Controls.Add(pivot)
            host.Show()
            pivot.AddRowAreaField("AGENTE", "Agente")
            pivot.AddColumnAreaField("ANNO", "Anno")
            pivot.AddDataAreaField("IMPORTO", "Importo")
            ' The rows of the host's query (its OLE DB provider for SQL Server is not to be had here).
            Dim grid As PivotGridControl = CType(pivot.Controls.Find("PGRID_NET", True)(0), PivotGridControl)
            grid.DataSource = rows
            Application.DoEvents()

            Dim clicked As New List(Of CLSFW_PCELLEVENT_ARGS)
            AddHandler pivot.PGRIDCellClick, Sub(a) clicked.Add(a)
            ' The host's clicks (message 14): Bianchi in 2024, then the grand total.
            Dim host_ As VBRInterfaces.IWidget = pivot
            host_.OnMessage(14, New IgxWCGlobal.VBRGlobal().JSonParse("{""r"":0,""c"":""1""}"))
            host_.OnMessage(14, New IgxWCGlobal.VBRGlobal().JSonParse("{""r"":2,""c"":""2""}"))

            Assert.Equal(3, grid.Cells.RowCount)
            Assert.Equal(3, grid.Cells.ColumnCount)
            Assert.Equal("Bianchi", clicked(0).RowFieldValue)
            Assert.Equal(2024, clicked(0).ColumnFieldValue)
            Assert.Equal(35D, CDec(clicked(0).CellValue))
            Assert.Equal(2, clicked(0).DrillDownDataSource.RowCount)
            Assert.Equal(255D, CDec(clicked(1).CellValue))
            Assert.Equal(5, clicked(1).DrillDownDataSource.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub AColourTemplateGivesTheGridItsThemeColours()
        Dim messages As New List(Of String)
        Using host As New Form()
            Dim pivot As New InteropUserControl() With {.Dock = DockStyle.Fill}
            host.Controls.Add(pivot)
            Dim grid As PivotGridControl = CType(pivot.Controls.Find("PGRID_NET", True)(0), PivotGridControl)
            ' As Initialize leaves it (its OLE DB query is not to be had here); then the colour menu's choices.
            pivot.IsInitialized = True
            Dim green As Drawing.Color
            Using Monitor.AnswerMessageBoxes(messages)
                Monitor.Call(pivot, "GreenTemplateMenuItem_Click", Nothing, EventArgs.Empty)
                green = grid.Appearance.HeaderArea.BackColor
                Monitor.Call(pivot, "BlueTemplateMenuItem_Click", Nothing, EventArgs.Empty)
            End Using

            Assert.Empty(messages)
            Assert.Equal(InteropUserControl.enm_COLORTEMPLATE.BLUE, pivot.GetColorTheme())
            Assert.False(green.IsEmpty)
            Assert.NotEqual(green, grid.Appearance.HeaderArea.BackColor)
        End Using
    End Sub
End Class
