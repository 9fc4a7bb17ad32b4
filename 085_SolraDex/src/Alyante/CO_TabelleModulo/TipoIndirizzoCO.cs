/*
 * Five integer codes that start at 1 rather than 0, so 0 is not one of them; GetDefault returns 1,
 * SedeAttivita, and GetName returns the type name as a string.
 */
using System;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    
    
    public class TipoIndirizzoCO
    {
        
        public const int SedeAttivita = 1;
        
        public const int Residenza = 2;
        
        public const int Corrispondenza = 3;
        
        public const int IndirizzoLegale = 4;
        
        public const int ResidenzaEstera = 5;
        
        public static string GetName()
        {
            return "TipoIndirizzoCO";
        }
        
        public static Nullable<int> GetDefault()
        {
            return 1;
        }
    }
}
