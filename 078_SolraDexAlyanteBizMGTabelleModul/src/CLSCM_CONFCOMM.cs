/*
 * Declares a contract holding an interface object, an IConnection and an integer CodiceDitta, with
 * an option recordset lookup and a validity check per articolo and variante.
 */
using SolraDex.AlyCE.Interop;


namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    interface CLSCM_CONFCOMM
    {
        object ActiveInterface { get; set; }

        IConnection ConnectionADO { get; set; }

        int CodiceDitta { get; set; }

        //Gestione Configuratore
        IRecordset Recupera_Rst_Opzioni(string articolo, string codiceVariante, string variante);

        bool Opzione_IsValid(string articolo, string codiceVariante, string opzione, string variante);


    }

}
