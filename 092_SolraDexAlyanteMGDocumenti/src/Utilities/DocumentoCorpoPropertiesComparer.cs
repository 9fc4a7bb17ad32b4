/*
 * Orders the property names of a document body for display. A fixed head comes first, in this
 * order: Indtiporiga, CodartMg66, OpzioneMg5e, SpesaVariaMG and TestoFissoMG. After that,
 * Estdescart is placed ahead of every other name except Descart. Compare tests x and then y for
 * each name in turn, so the first listed name found decides the result, and all other pairs tie at
 * 0.
 */
namespace SolraDex.Alyante.MG_Documenti.Utilities
{
    using System;
    using System.Collections.Generic;
    
    
    /// <summary>
    /// Ordine di visualizzazione dei campi del corpo documento.
    /// </summary>
    internal class DocumentoCorpoPropertiesComparer : System.Collections.Generic.IComparer<string>
    {
        public int Compare(string x, string y)
        {
            // Indtiporiga wins before any other test, so Compare("Indtiporiga", "CodartMg66")
            // gives -1 and the swapped call gives 1.
            if (("Indtiporiga".Equals(x) == true))
            {
                return -1;
            }
            if (("Indtiporiga".Equals(y) == true))
            {
                return 1;
            }
            if ((("CodartMg66".Equals(x) == true) 
                        && ("Indtiporiga".Equals(y) == false)))
            {
                return -1;
            }
            if ((("CodartMg66".Equals(y) == true) 
                        && ("Indtiporiga".Equals(x) == false)))
            {
                return 1;
            }
            // By this point neither argument is Indtiporiga or CodartMg66, so
            // Compare("OpzioneMg5e", "TestoFissoMG") reaches this test and returns -1.
            if (((("OpzioneMg5e".Equals(x) == true) 
                        && ("Indtiporiga".Equals(y) == false)) 
                        || ("CodartMg66".Equals(y) == true)))
            {
                return -1;
            }
            if (((("OpzioneMg5e".Equals(y) == true) 
                        && ("Indtiporiga".Equals(x) == false)) 
                        || ("CodartMg66".Equals(x) == true)))
            {
                return 1;
            }
            if (((("SpesaVariaMG".Equals(x) == true) 
                        && ("Indtiporiga".Equals(y) == false)) 
                        || (("CodartMg66".Equals(y) == true) 
                        || ("OpzioneMg5e".Equals(y) == true))))
            {
                return -1;
            }
            if (((("SpesaVariaMG".Equals(y) == true) 
                        && ("Indtiporiga".Equals(x) == false)) 
                        || (("CodartMg66".Equals(x) == true) 
                        || ("OpzioneMg5e".Equals(x) == true))))
            {
                return 1;
            }
            if (((("TestoFissoMG".Equals(x) == true) 
                        && ("Indtiporiga".Equals(y) == false)) 
                        || (("CodartMg66".Equals(y) == true) 
                        || (("OpzioneMg5e".Equals(y) == true) 
                        || ("SpesaVariaMG".Equals(y) == true)))))
            {
                return -1;
            }
            if (((("TestoFissoMG".Equals(y) == true) 
                        && ("Indtiporiga".Equals(x) == false)) 
                        || (("CodartMg66".Equals(x) == true) 
                        || (("OpzioneMg5e".Equals(x) == true) 
                        || ("SpesaVariaMG".Equals(x) == true)))))
            {
                return 1;
            }
            // Estdescart and Descart compare as equal, so Compare("Estdescart", "Descart") falls
            // through to 0, while Compare("Estdescart", "Prezzo") gives -1.
            if ((("Estdescart".Equals(x) == true) 
                        && ("Descart".Equals(y) == false)))
            {
                return -1;
            }
            if ((("Estdescart".Equals(y) == true) 
                        && ("Descart".Equals(x) == false)))
            {
                return 1;
            }
            // Unlisted names, including null, tie at 0, so their relative order is left to
            // whatever sorting routine uses this comparer.
            return 0;
        }
    }
}
