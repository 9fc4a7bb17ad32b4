// Example for 045_ZENVOLIN: does the COM caller's part (fields, records, one export of each kind).
// Usage: ZenvolinExample.exe [folder]  (default: the current folder)
using System;
using System.IO;
using ZENVOLIN;
using ZENVOLIN.SpreadSheet;

static class Program
{
    static int Main(string[] args)
    {
        var folder = args.Length > 0 ? args[0] : Directory.GetCurrentDirectory();
        var fields = new Fields();
        fields.Add(new Field { Title = "Article", Type = CellType.String, Width = 120 });
        fields.Add(new Field { Title = "Quantity", Type = CellType.Number, Format = "0" });
        fields.Add(new Field { Title = "Price", Type = CellType.Number, Format = "0.00", HeaderAlign = Align.Right });
        fields.Add(new Field { Title = "Delivery", Type = CellType.Date, Format = "yyyy-mm-dd" });
        var rows = new object[]
        {
            new object[] { "Screw M4", 100, 0.12, "2024-03-01" },
            new object[] { "Nut M4", 250, 0.05, "2024-03-02" },
        };
        var export = new GridExport();
        var grid = Path.Combine(folder, "grid.xlsx");
        var card = Path.Combine(folder, "card.xlsx");
        var masterDetail = Path.Combine(folder, "master-detail.xlsx");
        var order = new Fields();
        order.Add(new Field { Title = "Order", Type = CellType.String });
        order.Add(new Field { Title = "Customer", Type = CellType.String });
        var ok = export.ExportGridWithFields(grid, rows, fields)
                 & export.ExportToOfficeScheda(card, new object[] { rows[0] }, fields)
                 & export.ExportToOfficeMasterDetail(masterDetail, new object[] { new object[] { "ORD-1", "ACME" } }, order, rows, fields);
        foreach (var file in new[] { grid, card, masterDetail })
            Console.WriteLine("{0}: valid={1}", file, Export.IsValid(file));
        return ok ? 0 : 1;
    }
}
