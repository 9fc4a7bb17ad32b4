/*
 * Builds a grid toolbar the same way as TMSToolbarDescriptor, but with only four flags and without
 * Stampa and Esporta. It also takes an orientation given as text and an Invert switch, and passes
 * both straight to the control.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSToolbarGridDescriptor : ControlDescriptor
    {
        public bool Invert = false;

        public bool Registra;
        public bool Annulla;
        public bool Elimina;
        public bool Nuovo;
        /// <summary>
        /// Parsed by name into the WPF Orientation enum, case-sensitively, so "Vertical" works but
        /// "vertical" does not.
        /// </summary>
        public string Orientation="Horizontal";

        public IList<AdditionalButtonDescriptor> AdditionalButtons
            = new List<AdditionalButtonDescriptor>();

        public TMSToolbarGridDescriptor(string name)
            : base(name)
        {
            Registra = true;
            Annulla = true;
            Elimina = true;
            Nuovo = true;
        }

        public override BaseControl CreateControl()
        {
            ToolbarConfiguration toolbarConfig =
                ToolbarConfiguration.None;

            if (Registra)
                toolbarConfig |= ToolbarConfiguration.Registra;

            if (Annulla)
                toolbarConfig |= ToolbarConfiguration.Annulla;

            if (Elimina)
                toolbarConfig |= ToolbarConfiguration.Elimina;

            if (Nuovo)
                toolbarConfig |= ToolbarConfiguration.Nuovo;
            Orientation _orientation= System.Windows.Controls.Orientation.Horizontal;
            // TryParse overwrites the initial value. On failure it yields default(Orientation),
            // which is Horizontal, and the warning is logged only when warnings are enabled.
            if (!Enum.TryParse(Orientation,out _orientation) && Logger.IsWarnEnabled())
                Logger.Warn("Cannot parse Orientation of TMSToolbarGrid {0}",
                    Name);

            var ctrl = new TMSToolbarGrid(toolbarConfig,
                AdditionalButtons,_orientation, Invert);

            return Init(ctrl);
        }
    }
}
