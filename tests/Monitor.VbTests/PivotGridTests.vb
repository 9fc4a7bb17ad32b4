Imports DevExpress.XtraPivotGrid
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects
Imports PdfSharp.Pdf.IO
Imports SOLMEBEX

''' <summary>The pivot-grid control (172, SOLMEBEX) as its host drives it.</summary>
Public Class PivotGridTests

    ''' <summary>The rows of the host's query (its OLE DB provider for SQL Server is not to be had here).</summary>
    Private Shared Function Vendite() As DataTable
        Dim rows As New DataTable()
        rows.Columns.Add("AGENTE", GetType(String))
        rows.Columns.Add("ANNO", GetType(Integer))
        rows.Columns.Add("IMPORTO", GetType(Decimal))
        rows.Rows.Add("Rossi", 2023, 100D)
        rows.Rows.Add("Rossi", 2023, 50D)
        rows.Rows.Add("Rossi", 2024, 70D)
        rows.Rows.Add("Bianchi", 2024, 30D)
        rows.Rows.Add("Bianchi", 2024, 5D)
        Return rows
    End Function

    ''' <summary>The control on a shown form with agents on the rows, years on the columns and the amounts summed.</summary>
    Private Shared Function PivotOn(ByVal host As Form) As InteropUserControl
        Dim pivot As New InteropUserControl() With {.Dock = DockStyle.Fill}
        host.Controls.Add(pivot)
        host.Show()
        pivot.AddRowAreaField("AGENTE", "Agente")
        pivot.AddColumnAreaField("ANNO", "Anno")
        pivot.AddDataAreaField("IMPORTO", "Importo")
        CType(pivot.Controls.Find("PGRID_NET", True)(0), PivotGridControl).DataSource = Vendite()
        Application.DoEvents()
        Return pivot
    End Function

    <Fact>
    Public Sub PivotGroupsTheGivenRowsAndReportsTheClickedCell()
        Using host As New Form()
            Dim pivot As InteropUserControl = PivotOn(host)
            Dim grid As PivotGridControl = CType(pivot.Controls.Find("PGRID_NET", True)(0), PivotGridControl)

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

    <Fact>
    Public Sub InitializeWithoutItsParametersLeavesTheControlToBeInitializedLater()
        Dim messages As New List(Of String)
        Using host As New Form()
            Dim pivot As InteropUserControl = PivotOn(host)
            ' The host calls Initialize before it sets the query, the connection and the user; then the
            ' context menu's base layout.
            Using Monitor.AnswerMessageBoxes(messages)
                pivot.Initialize()
            End Using
            Monitor.Call(pivot, "CaricaLayoutBaseToolStripMenuItem_Click", Nothing, EventArgs.Empty)

            Assert.Equal({"Parametri obbligatori non settati, non posso inizializzare la PGRID"}, messages)
            Assert.False(pivot.IsInitialized)
        End Using
    End Sub

    <Fact>
    Public Sub PdfExportWritesTheTableUnderItsTitle()
        Dim file As String = Path.Combine(Path.GetTempPath(), "pivot-" & Guid.NewGuid().ToString("N") & ".pdf")
        Using host As New Form()
            Dim pivot As InteropUserControl = PivotOn(host)
            ' The translator that the host's Initialize sets up before its OLE DB reads (not to be had here).
            Monitor.Call(pivot, "InitTranslations")
            ' The user's answer to the save dialog: the home folder (Mono's dialog starts in ~/Desktop,
            ' which may not exist), the file's name, then Save.
            Dim answer As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot host AndAlso f.Visible)
                                        If dialog Is Nothing Then Return
                                        answer.Stop()
                                        Dim all As List(Of Control) = Controls(dialog)
                                        Monitor.Call(all.First(Function(c) c.Text = "Personal"), "OnClick", EventArgs.Empty)
                                        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                        all.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                    End Sub
            answer.Start()
            ' Esportazione > PDF in the control's context menu.
            CType(GetType(InteropUserControl).GetProperty("PDFToolStripMenuItem1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(pivot), ToolStripMenuItem).PerformClick()
            answer.Dispose()
        End Using

        Try
            Using pdf As PdfDocument = PdfReader.Open(file, PdfDocumentOpenMode.Import)
                Assert.Equal("Nome report - esportazione dati", pdf.Info.Title)
                Dim texts = ContentReader.ReadContent(pdf.Pages(0)).OfType(Of COperator)().Where(Function(o) o.OpCode.Name = "Tj").Select(Function(o) CType(o.Operands(0), CString).Value).Where(Function(t) t <> "")
                Assert.Equal({"Nome report - esportazione dati",
                              "Agente", "2023", "2024", "Grand Total",
                              "Bianchi", "35", "35",
                              "Rossi", "150", "70", "220",
                              "Grand Total", "150", "105", "255"}, texts.ToArray())
            End Using
        Finally
            System.IO.File.Delete(file)
        End Try
    End Sub

    Private Shared Function Controls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(Controls(c))
        Next
        Return all
    End Function
End Class
