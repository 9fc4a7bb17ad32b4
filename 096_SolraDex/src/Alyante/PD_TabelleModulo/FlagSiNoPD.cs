namespace SolraDex.Alyante.PD_TabelleModulo
{
    /// <summary>
    /// 
    /// No = 0 
    /// Si = 1
    /// 
    /// FlagSiNoPD
    /// </summary>
    public class FlagSiNoPD
    {
        //描述:No = 0
        public const int No = 0;//描述:No = 0
        //描述:Si = 1
        public const int Si = 1;//描述:Si = 1
        /// <summary>
        /// Returns the list name, which matches the class name.
        /// </summary>
        public static string GetName()
        {
            return "FlagSiNoPD";
        }
        public static int? GetDefault()
        {
            // Default is No (0).
            return 0;
        }
    }
}
