namespace SolraDex.Alyante.MG_Documenti
{
    
    
    /// <summary>
    /// Fixed indicator values. Only 0 and 1 are defined, and new entities start at 0.
    /// </summary>
    public class IndStandardPersonalizzatoMG
    {
        public const int Standard = 0;
        public const int Personalizzato = 1;
        /// <summary>
        /// Nome del tipo.
        /// </summary>
        public static string GetName()
        {
            return "IndStandardPersonalizzatoMG";
        }
        /// <summary>
        /// Valore di default del tipo, all'atto della creazione nuova entità.
        /// </summary>
        public static System.Nullable<int> GetDefault()
        {
            // Returns Standard (0) as a nullable so it can be assigned straight to a nullable
            // field.
            return new System.Nullable<int>(0);
        }
    }
}
