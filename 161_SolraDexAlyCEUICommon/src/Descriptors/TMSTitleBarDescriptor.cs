/*
 * Keeps the label descriptor's behaviour but makes CreateActualControl return a title bar, which
 * then receives the label's caption, colours and alignment.
 */
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSTitleBarDescriptor : TMSLabelDescriptor
    {
        public TMSTitleBarDescriptor(string name) : base(name)
        {
        }

        protected override TMSLabel CreateActualControl()
        {
            return new TMSTitleBar();
        }
    }
}
