/*
 * Builds the top toolbar of a TMSEnhQuery as a grid of two panels. The first panel holds a
 * template combo and three template command buttons, and the second holds a layout combo and one
 * layout command button. No handlers are wired here; every control works only through bindings
 * added to the parent's Binder, which each panel reads when it is built.
 */
using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Components
{
    internal class TMSEnhQueryToolbar : TMSFrame
    {
        private readonly TMSEnhQuery _parent;

        public TMSEnhQueryToolbar(TMSEnhQuery parent)
        {
            if (parent == null)
            {
                throw new ArgumentNullException("parent");
            }

            // store
            this._parent = parent;
        }

        /// <summary>
        /// The toolbar adds itself to the parent before its panels are filled, and its caption
        /// comes from the GetString resource lookup.
        /// </summary>
        internal void CreateAndAdd()
        {
            this.Caption = GetString(14972L);
            this.LayoutManager = new GridLayoutManager();
            this.LayoutInfo = new DockLayoutInfo(DockStyle.Top, 50);
            this._parent.AddControl(this);

            CreateLeftPanel();
            CreateRightPanel();
        }

        private void CreateLeftPanel()
        {
            var binder = this._parent.Binder;

            // GridLayoutInfo(0, 0) here and (0, 1) in the other panel put the two panels in
            // different cells of this toolbar's grid.
            var fullToolbar = new TMSFrame(false)
            {
                LayoutManager = new AbsoluteLayoutManager(),
                LayoutInfo = new GridLayoutInfo(0, 0)
            };
            this.AddControl(fullToolbar);

            // The combos and buttons share a Y of 20 and a height of 25, and the buttons sit at X
            // values of 175, 195 and 215.
            var templatesCombo = new TMSComboBox
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(18, 20), new Size(152, 25))
            };

            var loadTemplateButton = new TMSButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(175, 20), new Size(25, 25)),
                Style = TMSButton.ButtonStyle.Small,
                Image = "up"
            };

            var newTemplateButton = new TMSButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(195, 20), new Size(25, 25)),
                Style = TMSButton.ButtonStyle.Small,
                Image = "aggiungi"
            };

            var deleteTemplateButton = new TMSButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(215, 20), new Size(25, 25)),
                Style = TMSButton.ButtonStyle.Small,
                Image = "decrement"
            };

            fullToolbar.AddControls(templatesCombo, loadTemplateButton, newTemplateButton, deleteTemplateButton);

            // Binding names refer to members of the bound object. The combo takes its items from
            // AvailableItems and keeps its selection in SelectedItem. Each button binds a command
            // together with the name of its enabling property.
            binder.Add(templatesCombo, new RangeValuesPropertyBindingConfig("AvailableItems"));
            binder.Add(templatesCombo, new SelectedItemPropertyBindingConfig("SelectedItem"));
            binder.Add(loadTemplateButton, new CommandPropertyBindingConfig("MoveToTop", "CanMoveToTop"));
            binder.Add(newTemplateButton, new CommandPropertyBindingConfig("Add", "CanAdd"));
            binder.Add(deleteTemplateButton, new CommandPropertyBindingConfig("Remove", "CanRemove"));
        }

        private void CreateRightPanel()
        {
            var binder = this._parent.Binder;

            var halfToolbar = new TMSFrame(false)
            {
                LayoutManager = new AbsoluteLayoutManager(),
                LayoutInfo = new GridLayoutInfo(0, 1)
            };
            this.AddControl(halfToolbar);

            var layoutsCombo = new TMSComboBox
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(18, 20), new Size(152, 25))
            };

            var startEditLayoutButton = new TMSButton
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(175, 20), new Size(25, 25)),
                Style = TMSButton.ButtonStyle.Small,
                Image = "utente_opzioni"
            };

            halfToolbar.AddControls(layoutsCombo, startEditLayoutButton);

            binder.Add(layoutsCombo, new RangeValuesPropertyBindingConfig("AvailableLayouts"));
            binder.Add(layoutsCombo, new SelectedItemPropertyBindingConfig("SelectedLayout"));
            // Unlike the left panel's buttons, this command is bound without an enabling property
            // name.
            binder.Add(startEditLayoutButton, new CommandPropertyBindingConfig("StartEditLayout"));
        }
    }
}
