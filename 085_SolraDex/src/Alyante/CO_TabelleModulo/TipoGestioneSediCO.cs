/*
 * Two integer codes, 0 and 1; GetName returns the type name as a string and GetDefault returns 0,
 * which is SiSoloInTestatPN.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoGestioneSediCO
    {
        
        public const int SiSoloInTestatPN = 0;
        
        public const int SiSulleRigheContabili = 1;
        
        public static string GetName()
        {
            return "TipoGestioneSediCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 0;
        }
    }
}
