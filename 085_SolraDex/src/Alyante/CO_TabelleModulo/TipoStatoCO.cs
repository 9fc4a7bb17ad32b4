/*
 * Three integer codes, 0 to 2, with GetDefault returning 0, which is Extracomunitario, and GetName
 * returning the type name as a string.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoStatoCO
    {
        
        public const int Extracomunitario = 0;
        
        public const int Intracomunitario = 1;
        
        public const int Rep_San_Marino = 2;
        
        public static string GetName()
        {
            return "TipoStatoCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
