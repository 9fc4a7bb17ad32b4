/*
 * Kinds of descriptive assembly information that can be looked up, from product through to
 * configuration.
 */
namespace Ox.Framework.Sys.OxRessourceManager 
{
    public enum AssemblyRessourceInfosType
    {
        Product,
        Description,
        Resume,
        Title,
        Company,
        Copyright,
        Trademark,
        Url,
        Configuration
    }
}
