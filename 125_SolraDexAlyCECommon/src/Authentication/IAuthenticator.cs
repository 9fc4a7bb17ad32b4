namespace SolraDex.AlyCE.Common.Authentication {
    /// <summary>
    /// Implementations decide whether an account counts as validly identified.
    /// </summary>
    public interface IAuthenticator {
        /* Verifica se un utente è ben identificato */
        bool IsValidAccount(IUserAccount account);
    }
}
