using System;

namespace SolraDex.AlyCE.Common.Authentication
{
  /// <summary>
  /// Per-session user settings: company, tenant, culture, working date and connection. It is
  /// cloneable so a session can copy it without sharing changes. ConnectionString and
  /// ConnectionStringName describe the same current connection, so keep them consistent.
  /// </summary>
  public interface IUserConfiguration : ICloneable
  {
    /// <summary>
    /// <para> Identificativo (univoco) di sessione</para>
    /// </summary>
    SessionID IdSession { get; set; }

    /// <summary>
    /// <para> Codice dell'azienda </para>
    /// </summary>
    string CompanyCode { get; set; }

    /// <summary>
    /// <para> Impostazioni locali dell'utente</para>
    /// </summary>
    SolraDex.AlyCE.Common.Environment.AlyCECulture Culture { get; set; }

    /// <summary>
    /// <para> Data di lavoro utente</para>
    /// </summary>
    DateTime WorkingDate { get; set; }

    /// <summary>
    /// <para> true se l'applicazione, a cui si riferisce questa sessione utente, è di tipo multi database</para>
    /// </summary>
    bool IsMultiDb { get; set; }

    /// <summary>
    /// <para> Codice del tenant</para>
    /// </summary>
    string TenantCode { get; set; }

    /// <summary>
    /// <para> Nome della stringa di connessione corrente</para>
    /// </summary>
    string ConnectionStringName { get; set; }

    /// <summary>
    /// <para> Stringa di connessione corrente</para>
    /// </summary>
    string ConnectionString { get; set; }

    /// <summary>
    /// <para> Nome della vista da utilizzare sulla tabella utenti-gruppi per estrare le autorizzazioni per questo determinato utente</para>
    /// </summary>
    string PermissionsContext { get; set; }

  }
}
