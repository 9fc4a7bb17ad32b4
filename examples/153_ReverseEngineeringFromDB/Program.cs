// Example: the reverse engineering tool's part. It reads the mapping file given (Vendite.map beside
// the exe by default), shows what it describes, then imports it into the metadata database of the "AlyCE"
// connection of App.config (SQL Server; the address is 127.0.0.1 here).
using System;
using System.Linq;
using SolraDex.AlyCE.ReverseEngineeringFromDB;

internal static class Program
{
    private static int Main(string[] args)
    {
        var file = args.Length > 0 ? args[0] : System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Vendite.map");
        var mapping = new TablesAndRelations();
        try
        {
            mapping.Load(file);
            foreach (var pair in mapping.TableEntityPairs)
                Console.WriteLine("{0}{1} (biz {2})", pair, pair.IsRoot ? " root" : "", pair.IsRoot ? pair.CreateBizName() : "-");
            foreach (var relation in mapping.SuggestedInternalRelations)
                Console.WriteLine("{0} {1}: {2}", relation, relation.Cardinality, string.Join(", ", relation.ParentChildPairs.Select(p => p.Item1 + "=" + p.Item2)));
            new ReverseEngineeringFromDBExecutor().Execute(file);
            Console.WriteLine("Imported; script in {0}", ApplicationSettings.SqlGenerationPath);
            return 0;
        }
        catch (Exception ex)
        {
            Console.WriteLine("Import failed: " + ex.Message);
            return 1;
        }
    }
}
