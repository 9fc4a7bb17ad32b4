/*
 * Four integer codes numbered 0 to 3 with no gaps; GetName returns the type name and GetDefault
 * returns 0, matching No, as a nullable int.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoCreditoIvaF24CO
    {
        
        public const int No = 0;
        
        public const int Automatico = 1;
        
        public const int Manuale = 2;
        
        public const int Dinamico = 3;
        
        public static string GetName()
        {
            return "TipoCreditoIvaF24CO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
