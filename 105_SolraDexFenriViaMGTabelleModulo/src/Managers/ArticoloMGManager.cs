/*
 * Serves ArticoloMG entities as the Articolo resource and asks for COM support in every context.
 * Reading by key takes two steps. MapRootEntityKey builds the key from the id and the additional
 * parameters, placing the variant value on it and setting the _returnArticoliWithVarianteNotValid
 * flag. GetByKey then reads through IArticoloMGBiz with that flag and resets it. The flag is
 * instance state, so it only reaches a GetByKey call made on the same manager after
 * MapRootEntityKey.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.ArticoloMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;
    using System.Linq;
    using System.Collections.Generic;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;

    //SolraDex.Alyante.ArticoloMG
    public class ArticoloMGManager : BaseManager<ArticoloMGDTO>
    {
        internal const string ManagerRootEntityName = "ArticoloMG";
        /// <summary>
        /// Set from the "force" parameter in MapRootEntityKey and cleared after every GetByKey, so
        /// it affects at most one read.
        /// </summary>
        private bool _returnArticoliWithVarianteNotValid;

        public override bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            return true;
        }

        protected override BaseKey MapRootEntityKey(IBiz biz, string id, IDictionary<string, string> additionalParams)
        {
            var retKey = base.MapRootEntityKey(biz, id, additionalParams);

            System.Diagnostics.Debug.Assert(retKey != null, "key != null");

            //mette a true "ReturnArticoliWithVarianteNotValid" se viene passato tra i parametri additionali
            var param = WebApi.Shared.Keys.TryPair(additionalParams, "force");
            // A "force" value equal to "True" in any letter case sets the flag. Any other value,
            // such as "yes", clears it, and a missing "force" leaves it as it was.
            if (!string.IsNullOrEmpty(param.Key))
            {
                var valueIsTrue = string.Equals(
                        bool.TrueString,
                        param.Value,
                        System.StringComparison.OrdinalIgnoreCase);

                if (valueIsTrue && BaseManagerWithSession.Logger.IsInfoEnabled())
                {
                    BaseManagerWithSession.Logger.Info("ArticoloManager.MapRootEntityKey: 'ReturnArticoliWithVarianteNotValid' set to 'True'");
                }

                _returnArticoliWithVarianteNotValid = valueIsTrue;
            }

            //metto il valore della variante nella chiave
            var descriptorProvider = FrameworkServices.DescriptorProvider;
            var descriptor = descriptorProvider.FindDescriptorsFromRootEntityName(RootEntityName);
            // Single throws unless the descriptor has exactly one property that is a Variant and
            // not mapped to the database.
            var variantProp = descriptor.Properties.Single(p => (p.PropertyDomainInfo.GEType == FormatTypeEnum.Variant) && (!p.IsDBMapped));
            var entityPropertyName = variantProp.PropertyName;
            var dtoPropInfo = DTOUtils.GetDTOProperty<ArticoloMGDTO>(entityPropertyName);
            // Throws after logging when the DTO has no property for that entity property, so no
            // key is returned without a variant mapping.
            if (dtoPropInfo == null)
            {
                if (BaseManagerWithSession.Logger.IsErrorEnabled())
                {
                    BaseManagerWithSession.Logger.Error("ArticoloManager.MapRootEntityKey: {0}", "ArticoloMGDTO not valid: 'Variante' property not mapped");
                }

                throw new System.InvalidOperationException("ArticoloMGDTO not valid: 'Variante' property not mapped");
            }

            var dtoPropertyName = dtoPropInfo.Name;
            var variantParam = WebApi.Shared.Keys.TryPair(additionalParams, dtoPropertyName);
            // The variant is set only when the parameter named after the DTO property is present.
            // For example, a value "3" with a SystemTypeName of System.Int32 is converted to the
            // int 3 before it goes on the key. Type.GetType with true throws if the type name does
            // not resolve, and ChangeType throws on an unconvertible value.
            if (!string.IsNullOrEmpty(variantParam.Key))
            {
                var type = System.Type.GetType(variantProp.PropertyDomainInfo.SystemTypeName, true);
                var variant = System.Convert.ChangeType(variantParam.Value, type);

                retKey.SetPropertyValue(entityPropertyName, variant);
            }

            return retKey;
        }

        protected override BaseEntity GetByKey(IBiz biz, BaseKey key)
        {
            if (biz == null)
            {
                throw new System.ArgumentNullException("biz");
            }
            if (key == null)
            {
                throw new System.ArgumentNullException("key");
            }

            // The finally clears the flag even when Read throws, so a forced read never carries
            // over to the next call.
            try
            {
                var articoloMGBiz = (IArticoloMGBiz)biz;
                var articoloMGKey = (ArticoloMGKey)key;
                return articoloMGBiz.Read(articoloMGKey, _returnArticoliWithVarianteNotValid);
            }
            finally
            {
                _returnArticoliWithVarianteNotValid = false;
            }
        }

        public override string ResourceName
        {
            get
            {
                return "Articolo";
            }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}
