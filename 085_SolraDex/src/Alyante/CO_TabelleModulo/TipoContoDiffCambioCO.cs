/*
 * Two integer codes, 0 and 1; GetName returns the type name as a string and GetDefault returns 0,
 * the ClientiFornitori value.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoContoDiffCambioCO
    {
        
        public const int ClientiFornitori = 0;
        
        public const int ContoApposito = 1;
        
        public static string GetName()
        {
            return "TipoContoDiffCambioCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
