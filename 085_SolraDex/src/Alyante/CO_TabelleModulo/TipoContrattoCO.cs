/*
 * Two integer codes, Appalto 0 and Subappalto 1; GetName gives the type name as a string and
 * GetDefault returns 0, which is Appalto.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoContrattoCO
    {
        
        public const int Appalto = 0;
        
        public const int Subappalto = 1;
        
        public static string GetName()
        {
            return "TipoContrattoCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
