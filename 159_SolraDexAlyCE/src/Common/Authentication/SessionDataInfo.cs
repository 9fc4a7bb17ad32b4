using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Authentication
{
  /// <summary>
  /// Informazioni di sessione come id e dati
  /// </summary>
  [DataContract(IsReference = true)]
  public class SessionDataInfo : ISessionDataInfo
  {
    /// <summary>
    /// Imposta od ottiene l'identificativo di sessione.
    /// </summary>
    [DataMember]
    public string SessionId { get; set; }
    /// <summary>
    /// Imposta od ottiene l'identificativo di sessione.
    /// </summary>
    string ISessionDataInfo.SessionId
    {
      // Explicit implementation just forwards to the public property, so the serialized SessionId
      // and the interface view always hold the same value.
      get
      {
        return this.SessionId;
      }
      set
      {
        this.SessionId = value;
      }
    }
  }
}
