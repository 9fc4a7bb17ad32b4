namespace SolraDex.Alyante.MG_Documenti.Utilities
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Order in which the changed fields of a document header are handed to the document service:
    /// the customer or supplier, the registration date, the document date, the section and the
    /// number first (in this order, since each can reset what follows), then the others by name.
    /// </summary>
    internal class DocumentoPropertiesComparer : IComparer<string>
    {
        private static readonly string[] First = { "CliforCg44", "Datareg", "Datadoc", "Sezdoc", "Numdoc" };

        public int Compare(string x, string y)
        {
            int ix = Array.IndexOf(First, x);
            int iy = Array.IndexOf(First, y);
            if (ix >= 0 || iy >= 0)
            {
                // A name of the leading group comes before any other name.
                if (ix < 0) return 1;
                if (iy < 0) return -1;
                return ix.CompareTo(iy);
            }
            return string.CompareOrdinal(x, y);
        }
    }
}
