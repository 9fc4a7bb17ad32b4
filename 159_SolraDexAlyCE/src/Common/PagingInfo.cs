using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// The page a search returns: PageSize rows from the zero-based CurrentPage on.
    /// </summary>
    [DataContract]
    public class PagingInfo
    {
        [DataMember]
        public int PageSize { get; set; }

        [DataMember]
        public int CurrentPage { get; set; }

        public override string ToString()
        {
            return string.Format("PageSize={0}, CurrentPage={1}", PageSize, CurrentPage);
        }
    }
}
