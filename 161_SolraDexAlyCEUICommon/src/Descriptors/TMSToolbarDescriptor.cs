/*
 * Turns six boolean fields into a ToolbarConfiguration bit set, then creates a toolbar from that
 * set and the list of additional buttons.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSToolbarDescriptor : ControlDescriptor
    {
        /// <summary>
        /// These are public fields, and the constructor switches all of them on, so a caller clears
        /// the ones to leave out of the configuration.
        /// </summary>
        public bool Stampa;
        public bool Esporta;
        public bool Registra;
        public bool Annulla;
        public bool Elimina;
        public bool Nuovo;

        public IList<AdditionalButtonDescriptor> AdditionalButtons
            = new List<AdditionalButtonDescriptor>();

        public TMSToolbarDescriptor(string name)
            : base(name)
        {
            Stampa = true;
            Esporta = true;
            Registra = true;
            Annulla = true;
            Elimina = true;
            Nuovo = true;
        }

        public override BaseControl CreateControl()
        {
            // Starts from None and ORs in one flag for each true field. For example, with only
            // Elimina cleared the result holds the other five flags, and with all six cleared it
            // stays None.
            ToolbarConfiguration toolbarConfig =
                ToolbarConfiguration.None;

            if (Stampa)
                toolbarConfig |= ToolbarConfiguration.Stampa;

            if (Esporta)
                toolbarConfig |= ToolbarConfiguration.Esporta;

            if (Registra)
                toolbarConfig |= ToolbarConfiguration.Registra;

            if (Annulla)
                toolbarConfig |= ToolbarConfiguration.Annulla;

            if (Elimina)
                toolbarConfig |= ToolbarConfiguration.Elimina;

            if (Nuovo)
                toolbarConfig |= ToolbarConfiguration.Nuovo;

            var ctrl = new TMSToolbar(toolbarConfig, AdditionalButtons);

            return Init(ctrl);
        }
    }
}
