/*
 * Converts between an agent's numeric ID and its code using table MG17_AGENTI. Each method takes
 * the session's connection provider, wraps it for the duration of the call, runs one parameterized
 * SELECT and reads at most the first row. A missing row gives a default rather than an exception:
 * an empty string for the code and 0 for the ID. The class holds no fields, so Dispose has nothing
 * to release.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Metadata;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using FACADE = SolraDex.Alyante.MG_Documenti;
using EXTENDIBILITY = SolraDex.Alyante.CO_Extendibility;
using System.Dynamic;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.LongOperationEngine;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
  /// <summary>
  /// DocumentoTestataAgenti.
  /// </summary>
  public class DocumentoTestataAgentiService : FACADE.IDocumentoTestataAgentiService
  {
    #region IDisposable Members

    /// <summary>
    /// Dispose.
    /// </summary>
    public void Dispose()
    {
    }

    #endregion

    #region IDocumentoTestataAgentiService Members

    /// <summary>
    /// GetCodiceAgenteFromID.
    /// </summary>
    /// <param name="id">id.</param>
    /// <returns>codice agente.</returns>
    public string GetCodiceAgenteFromID(int id)
    {
      var session = SolraDex.AlyCE.Services.FrameworkServices.Session;
      var codiceDitta = SolraDex.AlyCE.Services.FrameworkServices.SessionData.AziendaCorrente.Codice;
      var connectionProvider = session.ConnectionProvider;
      // The connection is taken from the wrapper and used only inside this using block, which
      // disposes the wrapper when the lookup ends.
      using (var wrappedProvider = connectionProvider.Wrap())
      {
        var dbConnection = wrappedProvider.Connection;
        using (var dbCommand = dbConnection.CreateCommand())
        {
          dbCommand.CommandType = CommandType.Text;
          dbCommand.CommandText = ""
            + "SELECT MG17_AGENTE "
            + "FROM MG17_AGENTI "
            + "WHERE MG17_IDAGENTE = @idAgente ";

          // The ID is sent as a command parameter rather than concatenated into the SQL text.
          var idAgenteParam = dbCommand.CreateParameter();
          idAgenteParam.ParameterName = "idAgente";
          idAgenteParam.Value = id;
          dbCommand.Parameters.Add(idAgenteParam);

          using (var reader = dbCommand.ExecuteReader())
          {
            // Stays empty when no row matches. A NULL code also ends up empty, because
            // DBNull.ToString() returns an empty string. If several rows match, only the first is
            // used.
            var name = "";
            if (reader.Read())
            {
              name = reader[0].ToString();

            }
            return name;
          }
        }
      }
    }

    /// <summary>
    /// GetIDAgenteFromCodice.
    /// </summary>
    /// <param name="codice">codice agente.</param>
    /// <returns>ID Agente.</returns>
    public int GetIDAgenteFromCodice(string codice)
    {
      var session = SolraDex.AlyCE.Services.FrameworkServices.Session;
      var codiceDitta = SolraDex.AlyCE.Services.FrameworkServices.SessionData.AziendaCorrente.Codice;
      var connectionProvider = session.ConnectionProvider;
      using (var wrappedProvider = connectionProvider.Wrap())
      {
        var dbConnection = wrappedProvider.Connection;
        using (var dbCommand = dbConnection.CreateCommand())
        {
          dbCommand.CommandType = CommandType.Text;
          // Restricts the lookup to the current company, so the same code in another company is
          // not matched.
          dbCommand.CommandText = ""
            + "SELECT MG17_IDAGENTE "
            + "FROM MG17_AGENTI "
            + "WHERE MG17_DITTA_CG18 = @codiceDitta "
            + "AND MG17_AGENTE = @codiceAgente ";

          // The company code comes from the session's current company at the moment of the call.
          var codiceDittaParam = dbCommand.CreateParameter();
          codiceDittaParam.ParameterName = "codiceDitta";
          codiceDittaParam.Value = codiceDitta;
          dbCommand.Parameters.Add(codiceDittaParam);

          var codiceParam = dbCommand.CreateParameter();
          codiceParam.ParameterName = "codiceAgente";
          codiceParam.Value = codice;
          dbCommand.Parameters.Add(codiceParam);

          using (var reader = dbCommand.ExecuteReader())
          {
            // Stays 0 when no row matches. TryParse also sets 0 on failure, so a NULL column
            // (ToString gives an empty string) returns 0, and callers cannot tell either case from
            // a real ID 0.
            var id = 0;
            if (reader.Read())
            {
                int.TryParse(reader[0].ToString(), out id);

            }
            return id;
          }
        }
      }
    }

    #endregion
  }
}
