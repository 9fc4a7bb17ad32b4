/*
 * Three contiguous integer codes from 0 to 2; GetName returns the type name and GetDefault returns
 * 0, the No value, as a nullable int.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoSezMovContCO
    {
        
        public const int No = 0;
        
        public const int TutteLeCausali = 1;
        
        public const int CausaliAbilitate = 2;
        
        public static string GetName()
        {
            return "TipoSezMovContCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
