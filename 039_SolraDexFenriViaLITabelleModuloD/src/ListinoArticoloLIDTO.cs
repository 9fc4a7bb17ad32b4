using SolraDex.AlyCE.Services.Common.DTO;
using System.Runtime.Serialization;

namespace SolraDex.FenriVia.LI_TabelleModulo.DTO
{
    #region ListinoArticoloLIDTO


    /// <summary>	
    /// Applicazione: Listini
    /// Creazione service LISTINO_ARTICOLO
    /// </summary>	
    [DataContract(Namespace = "")]
    public class ListinoArticoloLIDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
    }
    #endregion // ListinoArticoloLIDTO


}
