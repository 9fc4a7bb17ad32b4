/*
 * Selects the entity for a new internal relation; it adds nothing to EntitySelectorViewModel and
 * passes the entity collection straight to its base.
 */
#region Using Directives

using System.Collections.ObjectModel;
using SolraDex.AlyCE.MetaData.Descriptors;

#endregion

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class NewInternalRelationViewModel : EntitySelectorViewModel
    {
        /// <summary>
        /// Constructore
        /// </summary>
        /// <param name="entityList"></param>
        public NewInternalRelationViewModel(ObservableCollection<IEntityDescriptor> entityList)
            : base(entityList)
        {
        }
    }
}
