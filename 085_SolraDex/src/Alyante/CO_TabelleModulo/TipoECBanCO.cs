/*
 * Five integer codes whose values skip 2 and 4, so callers cannot treat them as a contiguous
 * range; GetDefault returns 0, the No value, and GetName returns the type name.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoECBanCO
    {
        
        public const int No = 0;
        
        public const int DaPNTuttiMovAutomatico = 1;
        
        public const int DaPNInterattivo = 3;
        
        public const int Differito = 5;
        
        public const int Standalone = 6;
        
        public static string GetName()
        {
            return "TipoECBanCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
