namespace FenriVia.Configurator.Properties
{
    using System.IO;

    /// <summary>
    /// The program's embedded files: the manual (Help.pdf) and the empty authentication database
    /// that the web API starts from (DatabaseTemplate, a zip of 007's master auth data made at build).
    /// </summary>
    internal static class Resources
    {
        internal static byte[] Help
        {
            get { return Read("FenriVia.Configurator.Resources.Help.pdf"); }
        }

        internal static byte[] DatabaseTemplate
        {
            get { return Read("FenriVia.Configurator.Resources.DatabaseTemplate.zip"); }
        }

        private static byte[] Read(string name)
        {
            using (var stream = typeof(Resources).Assembly.GetManifestResourceStream(name))
            using (var memory = new MemoryStream())
            {
                stream.CopyTo(memory);
                return memory.ToArray();
            }
        }
    }
}
