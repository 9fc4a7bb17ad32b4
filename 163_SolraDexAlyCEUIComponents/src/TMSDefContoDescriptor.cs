/*
 * Describes a control that binds an account-style entity value: `CreateControl` returns an
 * initialised `TMSDefConto`. Its binding config type, `DefContoPropertyBindingConfig`, fixes the
 * entity root and property names from the constants here. It also names two extra namespaces for
 * the view model that uses this control.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSDefContoDescriptor : EntityControlDescriptor<DefContoPropertyBindingConfig>
    {
        public const string ContoEntityRootName = "ContoPdcCG";
        public const string ContoPropertyName = "Conto";
        public const string GruppoPropertyName = "GruppoCg10";

        internal const string StandardLookupName = "StandardDefConto";
        internal const string StandardCliForLookupName = "ClienteFornitoreMG";

        public TMSDefContoDescriptor(string name) : base(name) { }

        public override BaseControl CreateControl()
        {
            return Init(new TMSDefConto());
        }

        /// <summary>
        /// One shared array is returned on every read of `AdditionalViewModelUsings`, so callers
        /// should not modify it.
        /// </summary>
        static readonly string[] DefContoUsingsArray = new[] { "SolraDex.Alyante.CG_TabelleModulo", "SolraDex.Alyante.CO_TabelleModulo" };
        public override IEnumerable<string> AdditionalViewModelUsings { get { return DefContoUsingsArray; } }
    }
}
