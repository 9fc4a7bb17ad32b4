/*
 * Passes the descriptor of a newly created entity to event handlers through a public field that
 * the constructor sets.
 */
using System;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class NewEntityEventArgs : EventArgs
    {
        public EntityDescriptor NewEntity;

        public NewEntityEventArgs(EntityDescriptor entity)
        {
            NewEntity = entity;
        }
    }
}
