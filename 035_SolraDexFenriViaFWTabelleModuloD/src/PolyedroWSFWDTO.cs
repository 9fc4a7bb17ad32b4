using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.FW_TabelleModulo.DTO
{
    /// <summary>
    /// Declares no members of its own; its serialized shape is only the base fields, in the empty
    /// XML namespace.
    /// </summary>
    [DataContract(Namespace = "")]
    public class PolyedroWSFWDTO : BaseDTO
    {
    }
}
