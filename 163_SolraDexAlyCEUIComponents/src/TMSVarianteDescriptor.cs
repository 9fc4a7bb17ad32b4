/*
 * Describes a variant entity control whose binding config is VariantePropertyBindingConfig:
 * CreateControl builds a TMSVariante and passes it through the base Init, and the extra view-model
 * namespace comes from a shared static array. The public constants name the option property,
 * code-variant property, entity root and standard lookup that TMSVarianteLookup reuses.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Base.Interfaces;
namespace SolraDex.AlyCE.UI.Components
{
    public class TMSVarianteDescriptor : EntityControlDescriptor<VariantePropertyBindingConfig>
    {
        public const string OpzionePropertyName = "MG5E_OPZIONE";
        public const string OpzioneCodVarPropertyName = "CodicevarMg5f";     
        
        public const string OpzioneEntityRootName = "OpzioneMG";
        public const string StandardLookupName = "StandardOpzioniMG5E";
        private static readonly string[] VarianteUsingsArray = { "SolraDex.Alyante.MG_TabelleModulo" };
       
        public TMSVarianteDescriptor(string name) : base(name)
        {
        }

        override public BaseControl CreateControl()
        {
            return Init(new TMSVariante());
        }

        override public IEnumerable<string> AdditionalViewModelUsings
        {
            get { return VarianteUsingsArray; }
        }
    }
}
