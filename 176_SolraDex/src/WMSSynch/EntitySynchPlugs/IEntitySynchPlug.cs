/*
 * Per-entity WMS sync contract: commands that list codes (differential or full) and load one
 * code's row, mapping that row to an import DTO, marking driver rows sent, and the import API
 * path.
 */
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace WMSSynch.EntitySynchPlugs
{
    public interface IEntitySynchPlug
    {
        SqlCommand GetCodesCommandDiffSynch(SqlConnection connection);
        SqlCommand GetCodesCommandFullSynch(SqlConnection connection);
        string GetMarkAsSentCommandText();
        SqlCommand getDTOCommand(string code, SqlConnection connection);
        BaseImportDTO GetDTO(string code, SqlDataReader dataReader);
        string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser);
    }
}
