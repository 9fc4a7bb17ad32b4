namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    /// <summary>
    /// The view VAL_DOAPPROVAL of the documents under approval, a detail source of the approval lookups.
    /// </summary>
    public class VAL_DOAPPROVALTable
    {
    }

    /// <summary>
    /// The table CO607M_TABSTATIGESTINACC of the states of the approval flows, a detail source of the
    /// approval lookups.
    /// </summary>
    public class CO607M_TABSTATIGESTINACCTable
    {
    }
}
