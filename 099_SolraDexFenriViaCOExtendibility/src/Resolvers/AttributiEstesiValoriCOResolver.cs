namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    using System;
    using System.Linq;
    using System.Reflection;

    using Newtonsoft.Json.Linq;

    using SolraDex.Alyante.CO_Extendibility;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;

    /// <summary>
    /// Mappa i valori estesi da DTO a entity e viceversa
    /// </summary>
    /// <remarks>
    /// Attributi estesi di testata (vs custom tables di dettagli)
    /// </remarks>
    public sealed class AttributiEstesiValoriCOResolver : BaseAttributiEstesiResolver, AutoMapper.IValueResolver<BaseDTO, BaseEntity, AttributiEstesiValoriCO>
    {
        #region IValueResolver<BaseDTO, BaseEntity, AttributiEstesiValoriCO> implementation

        /// <summary>
        /// Maps DTO extension data onto the entity's header extended attributes, creating the
        /// extension info on the entity when it does not exist yet.
        /// </summary>
        public AttributiEstesiValoriCO Resolve(BaseDTO dto, BaseEntity entity, AttributiEstesiValoriCO destMember, AutoMapper.ResolutionContext context)
        {
            // validazioni
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            if (context == null)
            {
                throw new ArgumentNullException("context");
            }

            // source
            var srcExtension = GetExtension(dto);

            // NB: caso relation uno a molti di solito viene passato da runtime come ?!?
            if (srcExtension == null)
            {
                // Without DTO extension data the existing destination is returned unchanged.
                return destMember;
            }

            // target
            if (destMember == null)
            {
                // caso generale (i dettagli si materializzano al momento del mapping della proprietà)
                var attributiEstesiRoot = entity as IWithExtensionRoot;
                if (attributiEstesiRoot == null)
                {
                    // Entities without an extension root receive no extended attributes.
                    return null;
                }

                // La creazione dell'extension info necessita di controlli aggiuntivi in caso di cl/fo con indicatore TipoCF = 1 per cui l'extension con gli
                // attributi estesi del fornitore dovrà essere necessariamente creata
                var bothAttrExen = string.Equals("ClienteFornitoreMG", entity.CurrentEntityDescriptor.EntityName)
                                   && Convert.ToDecimal(entity.GetPropertyValue("TipoCf")) == 1;
                if (bothAttrExen)
                {
                    if (!CanCreateFornitoreExtensionInfo(entity))
                    {
                        return null;
                    }
                }
                else if (!attributiEstesiRoot.CanCreateExtensionInfo)
                {
                    return null;
                }

                // Creation happens only after the matching check above, so nothing is created when
                // there are no attributes to hold.
                if (bothAttrExen)
                {
                    CreateFornitoreExtensionInfo(entity);
                }
                else
                {
                    attributiEstesiRoot.CreateExtensionInfo();
                }

                // NB: attributi estesi possono dipendere da valori all'interno dell'entità
                // => quindi vuole esattamente l'entity sul quale vengono valorizzati (che può non coincidere con l'entità radice)
                destMember = (AttributiEstesiValoriCO)attributiEstesiRoot.ExtensionInfo;
            }

            IExtension dstExtensionInfo = destMember;
            var dstExtension = GetExtension(dstExtensionInfo);
            var entityDescriptor = GetAttributiEstesiEntityDescriptor(entity);

            UpdateProperties(entityDescriptor, srcExtension, dstExtension);
            UpdateInternals(entityDescriptor, srcExtension, dstExtension);
            // true selects the DTO to entity direction for relations.
            UpdateExternals(entityDescriptor, srcExtension, dstExtension, entity, true);

            return destMember;
        }

        #endregion

        private bool CanCreateFornitoreExtensionInfo(BaseEntity entity)
        {
            if (entity == null)
            {
                return false;
            }

            // Single throws unless exactly one FornitoreMGExt free extension exists; creation is
            // allowed only when it has at least one property.
            var fExtension = entity.CurrentEntityDescriptor.InternalRelations.Single(ir => ir.IsFreeExtension && string.Equals("FornitoreMGExt", ir.DependentEntityDescriptor.EntityName)).DependentEntityDescriptor;
            return fExtension != null && fExtension.Properties.Count > 0;
        }

        private void CreateFornitoreExtensionInfo(BaseEntity entity)
        {
            if (!CanCreateFornitoreExtensionInfo(entity))
            {
                return;
            }

            var entityType = entity.GetType();
            // The method is looked up by name at run time; if the entity type lacks it, methodInfo
            // is null and Invoke throws.
            var methodInfo = entityType.GetMethod("CreateFornitoreExtensionInfo");

            methodInfo.Invoke(entity, new Object[] { });
        }
    }
}
