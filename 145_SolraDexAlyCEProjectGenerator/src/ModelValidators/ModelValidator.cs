using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Services;

namespace SolraDex.AlyCE.ProjectGenerator.ModelValidators
{
    /// <summary>
    /// Checks the metadata the model was generated from: each biz, its entities and their
    /// properties and relations against their validation attributes.
    /// </summary>
    internal class ModelValidator
    {
        public bool Validate(ref IList<ValidationResult> results)
        {
            if (results == null)
                results = new List<ValidationResult>();
            foreach (var bizName in MetaDataService.GetAllBizList())
            {
                var biz = MetaDataService.GetBizFromName(bizName);
                Validate(biz, results);
                if (biz.EntityRoot == null)
                    continue;
                foreach (var entity in biz.EntityRoot.GetAllEntities())
                {
                    Validate(entity, results);
                    foreach (IPropertyDescriptor property in entity.Properties)
                        Validate(property, results);
                    foreach (IRelationDescriptor relation in entity.InternalRelations)
                        Validate(relation, results);
                }
            }
            return results.Count == 0;
        }

        private static void Validate(object instance, ICollection<ValidationResult> results)
        {
            if (instance == null)
                return;
            Validator.TryValidateObject(instance, new ValidationContext(instance, null, null), results, true);
        }
    }
}
