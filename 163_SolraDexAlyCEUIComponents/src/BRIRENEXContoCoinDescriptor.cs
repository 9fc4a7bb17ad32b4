namespace SolraDex.AlyCE.UI.Components
{
	using System.Collections.Generic;
	using System.Windows;
	using System.Windows.Controls;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.UI.Common.Components;
	using SolraDex.AlyCE.UI.Common.Components.Controls;
	using SolraDex.AlyCE.UI.Common.Descriptors;
	using SolraDex.AlyCE.UI.Common.Descriptors.Base;
	
	/// <summary>
	/// Descriptor that creates BRIRENEXContoCoin and defines the entity and property names shared
	/// with the lookup.
	/// </summary>
	public class BRIRENEXContoCoinDescriptor : EntityControlDescriptor<ContoCoinPropertyBindingConfig>
	{
        public const string ContoEntityRootName = "ContoAnaliticoCI";
        public const string ContoPropertyName = "Conto";
        /// <summary>
        /// This is the same key that both the control and the lookup use for the chart code in
        /// FilterInfo.
        /// </summary>
        public const string GruppoPropertyName = "CodicePc01";
        public const string TipoContoCiPropertyName = "Tipocontoci";

        public BRIRENEXContoCoinDescriptor(string name) : base(name)
        {
        }

        #region ViewModel & Service members

        public override BaseControl CreateControl()
        {
            return this.Init(new BRIRENEXContoCoin());
        }

        private static readonly string[] ContoCoinUsingsArray =
        {
            "SolraDex.Alyante.CI_TabelleModulo"
        };
        public override IEnumerable<string> AdditionalViewModelUsings { get { return ContoCoinUsingsArray; } }

        #endregion
        /// <summary>
        /// This must match BRIRENEXContoCoinLookup.ContoCoinLookupName so that the default lookup
        /// resolves to the same definition.
        /// </summary>
        public const string StandardLookupName = "StandardContoAnalitico";

    }
}
