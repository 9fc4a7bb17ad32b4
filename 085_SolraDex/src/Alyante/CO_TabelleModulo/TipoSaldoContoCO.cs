/*
 * Two integer codes, 0 and 1; GetDefault returns 0, AllaUltimaRegistrazioneInserita, and GetName
 * returns the type name as a string.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoSaldoContoCO
    {
        
        public const int AllaUltimaRegistrazioneInserita = 0;
        
        public const int AllaDataDiRegistrazione = 1;
        
        public static string GetName()
        {
            return "TipoSaldoContoCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
