/*
 * Holds a name, fixed at construction, as an implementation of IStoredDlevel.
 */
namespace SolraDex.AlyCE.Dal
{
    using SolraDex.AlyCE.DomainModel;

    public class StoredDlevel : IStoredDlevel
    { 
        public StoredDlevel(string name)
        {           
            this.Name = name;
        }

        public string Name { get; private set; }
    }
}
