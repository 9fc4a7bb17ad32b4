namespace SolraDex.AlyCE.Common.Authentication.Identity
{
  /// <summary>
  /// Both methods report a failed certificate check by returning false.
  /// </summary>
  public interface IIdentityProvider
  {
    /// <summary>
    /// Ottiene l'identity a partire dal certificato
    /// </summary>
    /// <param name="certificate">certificato in input</param>
    /// <returns>true se il check del certificato è ok</returns>
    bool TryGetIdentityFromCertificate(IdentityCertificateParameter certificate);

    /// <summary>
    /// Ottiene l'identity a partire dal certificato
    /// </summary>
    /// <param name="certificate">certificato in input</param>
    /// <param name="username">Username dell'utente per cui operare (nome accoument effettivo non tennat code)</param>
    /// <returns>true se il check del certificato è ok</returns>
    bool TryGetActingAsIdentityFromCertificate(IdentityCertificateParameter certificate, string username);
  }
}
