/*
 * Three integer codes from 0 to 2; GetDefault returns 0, which is NessunValore, and GetName
 * returns the type name as a plain string.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipologiaParticolareIvaCO
    {
        
        public const int NessunValore = 0;
        
        public const int OperazioniIVAEsposta = 1;
        
        public const int OperazioniImponibili = 2;
        
        public static string GetName()
        {
            return "TipologiaParticolareIvaCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
