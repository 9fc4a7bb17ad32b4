using System;
using System.Windows;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Overlay panel listing the allowed values of one filter as a checked list, with a close
    /// button and a modify button.
    /// </summary>
    internal class TMSEnhQueryValuesInContainer : BaseOverlayPanel
    {
        private readonly TMSEnhQueryContainer _parent;
        private readonly IBinder _binder;
        private readonly EnhQueryFilter _filter;

        private readonly string _alias;

        public TMSEnhQueryValuesInContainer(TMSEnhQueryContainer parent, IBinder binder, EnhQueryFilter filter, string alias) : 
            base (parent, true)
        {
            if (parent == null)
            {
                // The parameter name passed here differs from the argument name, "parent".
                throw new ArgumentNullException("container");
            }
            if(binder == null)
            {
                throw new ArgumentNullException("binder");
            }
            
            if (filter == null)
            {
                throw new ArgumentNullException("filter");
            }

            _parent = parent;
            _binder = binder;
            _filter = filter;
            // Marked shown on construction and cleared on dispose, so the flag tracks the panel's
            // lifetime.
            _filter.ValuesInPanelShown = true;
            
            // Alias may be null; it is only forwarded as the modify button's command parameter.
            _alias = alias;

            LayoutManager = new DockLayoutManager();

            IMessageComposer mc = FrameworkServices.MessageComposer;
            // Caption is the message text for code 60052 followed by the filter description.
            Caption = String.Format("{0}: {1}", mc.GetDescriptionFromCode(60052L), _filter.Description);
        }

        public override Size PanelSize
        {
            get
            {
                ILayoutInfo ownerLayout = _parent.LayoutInfo;

                // Fixed width of 100; height is the owner's height minus 35 for buttons and the
                // default caption, e.g. 400 gives 365.
                return new Size(100, ownerLayout.Size.Height - 35); // Buttons and default caption height
            }
        }

        public override void CreateControls()
        {
            var checkedList = new TMSCheckedList()
                {
                    LayoutInfo = new DockLayoutInfo() { Margin = new Thickness(5, 15, 5, 0) },
                };

            var toolbarFrame = new TMSFrame(false)
                {
                    LayoutManager = new AbsoluteLayoutManager(),
                    LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 35) { Margin = new Thickness(5) },
                };

            // Controls are added before the toolbar buttons so the frame already belongs to the
            // panel when its children are added.
            AddControls( checkedList, toolbarFrame );

            var closeButton = new TMSButton()
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 0), new Size(25, 25)),
                    Style = TMSButton.ButtonStyle.ImageOnly,
                    Image = "close",
                    ImageDimension = ImageDimension.Small,
                };

            var modifyButton = new TMSButton()
                {
                    LayoutInfo = new AbsoluteLayoutInfo(new Point(60, 0), new Size(25, 25)),
                    Style = TMSButton.ButtonStyle.ImageOnly,
                    Image = "esporta",
                    ImageDimension = ImageDimension.Small,

                    CommandParameter = _alias,
                };

            toolbarFrame.AddControls( closeButton, modifyButton );

            // The same checked list gets two bindings: the available items and the checked items.
            _binder.Add(checkedList, new RangeValuesPropertyBindingConfig("ValuesInItems"));
            _binder.Add(checkedList, new CheckedItemsPropertyBindingConfig("ValuesInCheckedItems"));
            _binder.Add(modifyButton, new CommandPropertyBindingConfig("ModifyValuesIn"));
            _binder.Add(closeButton, new CommandPropertyBindingConfig("CloseValuesIn"));
        }

        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();
            // Runs after the base disposal so the filter reports the panel as shown until disposal
            // finishes.
            _filter.ValuesInPanelShown = false;
        }
    }
}
