/*
 * Three contiguous integer codes, 0 to 2, with GetName returning the type name as a string and
 * GetDefault returning 0, the No value.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoECBanPNCO
    {
        
        public const int No = 0;
        
        public const int Automatico = 1;
        
        public const int Differito = 2;
        
        public static string GetName()
        {
            return "TipoECBanPNCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
