using System.Collections.Generic;
using System.Windows;
using System.Windows.Markup;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Drawing;
using SolraDex.AlyCE.UI.Shared.Components.Controls;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSContoCoinLookupDescriptor : EntityLookupControlDescriptor<ContoCoinPropertyBindingConfig>
    {
        public TMSContoCoinLookupDescriptor(string name) : base(name) {}

        public override BaseControl CreateControl()
        {
            // The base control is built only to read its lookup name and value extractor; the
            // returned control is a fresh TMSContoCoinLookup.
            TMSLookup descriptorControl = (TMSLookup)base.CreateControl();

            TMSContoCoinLookup newControl = new TMSContoCoinLookup( descriptorControl.LookupName );

            string[] valueExtractor = descriptorControl.ValueExtractor;

            // A null or empty extractor from the descriptor leaves the new control's own default
            // extractor in place.
            if ((valueExtractor != null) && (valueExtractor.Length > 0))
            {
                newControl.ValueExtractor = valueExtractor;
            }

            return Init(newControl);
        }

        private static readonly string[] DefContoUsingsArray = new string[]
        {
          "SolraDex.Alyante.CI_TabelleModulo"
        };
        
        /// <summary>
        /// Views generated for this lookup also need the CI_TabelleModulo namespace in their
        /// usings.
        /// </summary>
        public override IEnumerable<string> AdditionalViewModelUsings
        {
            get
            {
                return DefContoUsingsArray;
            }
        }
    }
}
