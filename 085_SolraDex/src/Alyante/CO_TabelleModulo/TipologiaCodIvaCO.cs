/*
 * Five contiguous integer codes numbered 1 to 5, so 0 is not among them; GetDefault returns 1,
 * Imponibile, and GetName returns the type name as a string.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipologiaCodIvaCO
    {
        
        public const int Imponibile = 1;
        
        public const int Non_imponibile = 2;
        
        public const int Esente = 3;
        
        public const int Escluso = 4;
        
        public const int Fuori_campo_IVA = 5;
        
        public static string GetName()
        {
            return "TipologiaCodIvaCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 1;
        }
    }
}
