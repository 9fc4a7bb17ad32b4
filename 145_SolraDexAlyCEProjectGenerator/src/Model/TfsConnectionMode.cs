/*
 * TFS connection modes: none, Windows login or custom login.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum TfsConnectionMode
    {
        None = 0,

        WindowsLogin,

        CustomLogin,
    }
}
