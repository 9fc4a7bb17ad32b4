namespace SolraDex.Alyante.MG_Elaborazioni
{
    /// <summary>
    /// Ritorna i nomi delle tabelle temporanee di testate e righe
    /// </summary>
    public class FlussoReturn
    {
        /// <summary>
        /// Nome della tabella temporanea delle testate
        /// </summary>
        public string TestateTableName { get; private set; }

        /// <summary>
        /// Nome della tabella temporanea delle righe
        /// </summary>
        public string RigheTableName { get; private set; }
        
        /// <summary>
        /// Both names are stored unchecked, so null or empty values pass through; the private
        /// setters keep them fixed after construction.
        /// </summary>
        public FlussoReturn(string testateTableName, string righeTableName)
        {
            TestateTableName = testateTableName;
            RigheTableName = righeTableName;
        }
    }
}
