/*
 * Describes the variant lookup control: CreateControl builds a TMSVarianteLookup through its
 * parameterless constructor, which uses the standard lookup name, then passes it through the base
 * Init; AdditionalViewModelUsings returns a shared static namespace list.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;

namespace SolraDex.AlyCE.UI.Components
{

    public class TMSVarianteLookupDescriptor : TMSLookupDescriptor
    {   
        private static readonly string[] VarianteUsingsArray = { "SolraDex.Alyante.MG_TabelleModulo" };

        public TMSVarianteLookupDescriptor(string name) : base(name)
        {
        }

        override public BaseControl CreateControl()
        {
            var c = new TMSVarianteLookup();
            return Init(c);
        }

        override public IEnumerable<string> AdditionalViewModelUsings
        {
            get { return VarianteUsingsArray; }
        }

    }
}
