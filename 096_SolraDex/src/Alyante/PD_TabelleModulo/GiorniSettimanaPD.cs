namespace SolraDex.Alyante.PD_TabelleModulo
{
    /// <summary>
    /// 
    /// Tutti = 0 
    /// Lunedi = 1
    /// Martedi = 2
    /// Mercoledi = 3
    /// Giovedi = 4
    /// Venerdi = 5
    /// Sabato = 6
    /// Domenica = 7
    /// 
    /// GiorniSettimanaPD
    /// </summary>
    public class GiorniSettimanaPD
    {
        //描述:Tutti = 0
        public const int Tutti = 0;//描述:Tutti = 0
        //描述:Lunedi = 1
        public const int Lunedi = 1;//描述:Lunedi = 1
        //描述:Martedi = 2
        public const int Martedi = 2;//描述:Martedi = 2
        //描述:Mercoledi = 3
        public const int Mercoledi = 3;//描述:Mercoledi = 3
        //描述:Giovedi = 4
        public const int Giovedi = 4;//描述:Giovedi = 4
        //描述:Venerdi = 5
        public const int Venerdi = 5;//描述:Venerdi = 5
        //描述:Sabato = 6
        public const int Sabato = 6;//描述:Sabato = 6
        //描述:Domenica = 7
        public const int Domenica = 7;//描述:Domenica = 7
        /// <summary>
        /// Returns the list name, which matches the class name.
        /// </summary>
        public static string GetName()
        {
            return "GiorniSettimanaPD";
        }
        public static int? GetDefault()
        {
            // Default is Tutti (0), the value for every day; single days run from Lunedi = 1 to
            // Domenica = 7.
            return 0;
        }
    }
}
