/*
 * Declares the IndINTRA12o13CO codes: 0 is No, and 1 or 2 selects INTRA12 or INTRA13. GetDefault
 * returns 0, which is No.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class IndINTRA12o13CO {
        
        public const int No = 0;
        
        public const int INTRA12 = 1;
        
        public const int INTRA13 = 2;
        
        public static string GetName() {
            return "IndINTRA12o13CO";
        }
        
        public static System.Nullable<int> GetDefault() {
            return ((System.Nullable<int>)(0));
        }
    }
}
