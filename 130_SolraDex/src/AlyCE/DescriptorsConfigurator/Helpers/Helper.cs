using System.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Helpers
{
    /// <summary>Builds the descriptors the editor adds to a business descriptor.</summary>
    public static class Helper
    {
        /// <summary>
        /// A new entity of the business descriptor: named, with empty descriptions, the biz's name
        /// in its BizNames and its activation under the biz's component. A base entity becomes its
        /// base class; under TPH the discriminator property and value are set too.
        /// </summary>
        public static EntityDescriptor NewEntity(string entityName, HierarchyType strategy, IEntityDescriptor baseEntity,
                                                 PropertyDescriptor tphPropertyDescriptor, string tphDiscriminatorValue,
                                                 BizDescriptor bizDescriptor)
        {
            var bizNames = new List<string>();
            if (bizDescriptor != null && !string.IsNullOrEmpty(bizDescriptor.BizName))
                bizNames.Add(bizDescriptor.BizName);

            EntityDescriptor entity = EntityDescriptor.MakeDefaultDescriptor(entityName, bizNames);
            entity.BizDescriptor = bizDescriptor;
            entity.Descriptions = new Descriptions();
            entity.HierarchyType = strategy;
            entity.TypeInfoDescriptor.Activation =
                bizDescriptor != null && !string.IsNullOrEmpty(bizDescriptor.ComponentName) && !string.IsNullOrEmpty(entityName)
                    ? ApplicationFactory.DefaultApplication.CreateEntityActivationInfo(entityName, bizDescriptor.ComponentName)
                    : new ActivationInfo(entityName, string.Empty);

            if (baseEntity != null)
            {
                entity.TypeInfoDescriptor.BaseClassName = baseEntity.EntityName;
                entity.TypeInfoDescriptor.BaseEntityDescriptor = baseEntity;
            }
            if (strategy == HierarchyType.TPH)
            {
                entity.TPHPropertyDescriptor = tphPropertyDescriptor;
                entity.TPHDiscriminatorValue = tphDiscriminatorValue;
            }
            return entity;
        }
    }
}
