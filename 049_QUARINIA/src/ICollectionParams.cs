/*
 * COM-visible contract for a string key/value parameter collection, implemented by
 * CollectionParams.
 */
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true)]
    [Guid("40D429B5-7E48-4298-933A-47B507524DD4")]
    public interface ICollectionParams
    {
        void Add(string Key, string Value);
        
        int Count();
        
        string[] GetParams();

        string GetValue(string Param);
    }
}
