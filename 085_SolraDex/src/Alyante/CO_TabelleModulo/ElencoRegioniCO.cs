/*
 * Declares the ElencoRegioniCO codes 0 to 21. Code 0 is NonSpecificata, and 1 to 21 are numbered
 * one after another in alphabetical order of the constant names. GetName returns the class name as
 * text, and GetDefault returns 0.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class ElencoRegioniCO {
        
        /// <summary>
        /// Code 0 is also the value GetDefault returns, so the default maps to NonSpecificata
        /// rather than to any named entry.
        /// </summary>
        public const int NonSpecificata = 0;
        
        public const int Abruzzo = 1;
        
        public const int Basilicata = 2;
        
        public const int Bolzano = 3;
        
        public const int Calabria = 4;
        
        public const int Campania = 5;
        
        public const int EmiliaRomagna = 6;
        
        public const int FriuliVeneziaGiulia = 7;
        
        public const int Lazio = 8;
        
        public const int Liguria = 9;
        
        public const int Lombardia = 10;
        
        public const int Marche = 11;
        
        public const int Molise = 12;
        
        public const int Piemonte = 13;
        
        public const int Puglia = 14;
        
        public const int Sardegna = 15;
        
        public const int Sicilia = 16;
        
        public const int Toscana = 17;
        
        public const int Trento = 18;
        
        public const int Umbria = 19;
        
        public const int ValleDAosta = 20;
        
        public const int Veneto = 21;
        
        public static string GetName() {
            return "ElencoRegioniCO";
        }
        
        /// <summary>
        /// The return type is Nullable&lt;int&gt;, but this method never returns null. It returns a
        /// boxed 0.
        /// </summary>
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
