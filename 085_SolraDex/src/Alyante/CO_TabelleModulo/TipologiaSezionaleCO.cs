/*
 * Four contiguous integer codes from 0 to 3; GetDefault returns 0, the IVA value, and GetName
 * returns the type name, a string equal to the class name.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipologiaSezionaleCO
    {
        
        public const int IVA = 0;
        
        public const int GestionaleAreaMGAmministrativa = 1;
        
        public const int GestionaleAreaMGCommerciale = 2;
        
        public const int GestionaleAAmministrativaCommerciale = 3;
        
        public static string GetName()
        {
            return "TipologiaSezionaleCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
