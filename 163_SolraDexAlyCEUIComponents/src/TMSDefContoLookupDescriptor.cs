/*
 * Declares the binding config for account-style values and the lookup descriptor that uses it. The
 * config always targets the `ContoPdcCG` root and the `Conto` property, and its converter takes
 * account data from `FilterInfo`. The lookup descriptor lets the base class build a plain
 * `TMSLookup`, then moves its settings onto a `TMSDefContoLookup`.
 */
using System.Collections.Generic;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Components
{
    public class DefContoPropertyBindingConfig : EntityValuePropertyBindingConfig
    {
        /// <summary>
        /// The entity root and property name are fixed from the descriptor's constants, whatever
        /// binding path is given.
        /// </summary>
        private DefContoPropertyBindingConfig(string bindingPath, BindingMode bindingMode) : base(bindingPath, bindingMode)
        {
            EntityRootName = TMSDefContoDescriptor.ContoEntityRootName; //"ContoPdcCG";
            PropertyName = TMSDefContoDescriptor.ContoPropertyName; //"Conto";
        }

        /// <summary>
        /// `this(...)` runs first, so the fixed names are set before `CopyFrom` copies the rest of
        /// the given binding's settings.
        /// </summary>
        public DefContoPropertyBindingConfig(EntityValuePropertyBindingConfig entityBinding) : this(entityBinding.BindingPath, entityBinding.BindingMode)
        {
            CopyFrom(entityBinding);
        }

        public override IValueConverter CreateConverter()
        {
            // `FilterInfo` must implement `IDefContoProvider`; otherwise the cast throws
            // `InvalidCastException` when the converter is created.
            return new DefContoConverter((IDefContoProvider)FilterInfo, TMSDefContoDescriptor.ContoEntityRootName, TMSDefContoDescriptor.ContoPropertyName);
        }
    }

    public class TMSDefContoLookupDescriptor : EntityLookupControlDescriptor<DefContoPropertyBindingConfig>
    {
        public const string ContoPropertyName = "Conto";
        public const string GruppoPropertyName = "GruppoCg10";
        internal const string DefaultCliForLookupName = "ClienteFornitoreMG";

        public TMSDefContoLookupDescriptor (string name) : base (name) { }

        public override BaseControl CreateControl()
        {
            // The base descriptor builds a standard lookup; only its lookup name and value
            // extractor are carried over to the account lookup.
            TMSLookup input = (TMSLookup)base.CreateControl();

            TMSDefContoLookup lookup = new TMSDefContoLookup(input.LookupName);
            // A null or empty extractor is not copied, so the new lookup keeps its own default.
            if (null != input.ValueExtractor && 0 != input.ValueExtractor.Length)
            {
                lookup.ValueExtractor = input.ValueExtractor;
            }

            return Init(lookup);
        }
        /// <summary>
        /// Adds a single namespace, unlike `TMSDefContoDescriptor`, which adds two.
        /// </summary>
        static readonly string[] DefContoUsingsArray = new[] { "SolraDex.Alyante.CG_TabelleModulo" };
        public override IEnumerable<string> AdditionalViewModelUsings { get { return DefContoUsingsArray; } }
    }
}
