/*
 * Typed, serializable collection of ListinoArticoloLI entities. Each of its three constructors
 * only forwards its argument, either nothing, an existing list or a single BaseEntity, to
 * EntityCollection.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.LI_TabelleModulo
{
    [DataContract]
    public class ListinoArticoloLISet : EntityCollection<ListinoArticoloLI>
    {
        #region Constructor
        public ListinoArticoloLISet()
            : base()
        {
        }
        public ListinoArticoloLISet(List<ListinoArticoloLI> list)
            : base(list)
        {
        }
        public ListinoArticoloLISet(BaseEntity entity)
            : base(entity)
        {
        }
        #endregion
    }
}
