namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// The values follow the .NET Formatting values: None is 0 and Indented is 1.
    /// </summary>
    public enum XmlFormatting
    {               // See the .NET XmlTextWriter.Formatting property for explanations.
        Indented = 1,
        None = 0      // Nessuna formattazione, utile se vogliamo: seguenze di Write, WhiteSpace e Text
    }
}
