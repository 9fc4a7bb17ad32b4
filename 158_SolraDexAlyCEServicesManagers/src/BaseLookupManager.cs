/*
 * Derives the lookup name from the runtime class name: CountryLookupManager becomes "country".
 */
namespace SolraDex.AlyCE.Services.Managers
{
    public abstract class BaseLookupManager : BaseInternalLookupManager
    {
        public override string LookupName
        {
            get
            {
                return GetType().Name.Replace("LookupManager", string.Empty).ToLowerInvariant();
            }
        }
    }
}
