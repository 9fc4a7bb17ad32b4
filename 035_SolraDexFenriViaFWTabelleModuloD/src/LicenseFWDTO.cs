using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;


namespace SolraDex.FenriVia.FW_TabelleModulo.DTO
{
    /// <summary>
    /// Empty namespace keeps the data contract out of any XML namespace; all members come from the
    /// base type.
    /// </summary>
    [DataContract(Namespace = "")]
    public class LicenseFWDTO : BaseDTO
    {
    }
}
