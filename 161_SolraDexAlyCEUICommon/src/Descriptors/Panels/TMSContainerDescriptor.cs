/*
 * Chooses the concrete container control from Type and WithSplitter, and gives the splitter side
 * bar two extra behaviours. An activeItem binding becomes a side-bar-specific binding config, and
 * when there is no binding, the activeItem default text is parsed as an integer and set as the
 * active item.
 */
using System;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Panels
{
    public class TMSContainerDescriptor : ContainerControlDescriptor
    {
        /// <summary>
        /// SideBar is an alias with the same value as Sidebar, so both spellings select the same
        /// case. Sidebar is the first member (value 0), so Type starts as Sidebar.
        /// </summary>
        public enum ContainerType
        {
            Sidebar,
            Tabber,
            SideBar = Sidebar
        }
        
        public TMSContainerDescriptor(string name) : base(name)
        {
        }

        public ContainerType Type { get; set; }
        public int SplitterDistance { get; set; }
        public bool WithSplitter { get; set; }
        

        public override BaseControl CreateControl()
        {
            switch (Type)
            {
                case ContainerType.Sidebar:

                    BaseControl ctrl = null;
                    if (WithSplitter)
                    {
                        ctrl = new TMSSideBarSplitterContainer(SplitterDistance);
                    }
                    else
                    {
                        ctrl = new TMSSideBarContainer();
                    }

                    return Init(ctrl);
                case ContainerType.Tabber:
                    return Init(new TMSTabContainer());
                default:
                    // Reached only for a Type value outside the enum's named members, and the
                    // caller then gets null.
                    return null;
            }
        }

        public override BaseBindingConfig CreateBindingConfig(
            BasePropertyBindingConfigDescriptor binding)
        {
            // Side bars without a splitter and tab containers fall through to the base config.
            if (binding is ActiveItemPropertyBindingConfigDescriptor &&
                Type == ContainerType.Sidebar && WithSplitter)
            {
                return new ActiveCurrentSideBarItemPropertyBindingConfig(
                    binding.BindingProperty);
            }
            return base.CreateBindingConfig(binding);
        }

        public override void CreateDefaultValue(BaseControl control,
            BasePropertyBindingConfigDescriptor binding)
        {
            var splitter = control as TMSSideBarSplitterContainer;
            if (binding is ActiveItemPropertyBindingConfigDescriptor && splitter != null)
            {
                var noBindingValue = binding.NoBindingValue;
                int resut;
                // For example, a NoBindingValue of "2" makes item 2 active, while "abc" or null
                // fails TryParse and throws. Any other control or binding leaves the control
                // untouched.
                if (!Int32.TryParse(noBindingValue, out resut))
                    throw new ArgumentException(
                        String.Format("Valore 'activeItem' non valido: '{0}'. Occorre specificare un valore Int32 valido.",noBindingValue));
                splitter.ActiveCurrentItem = resut;
            }
        }
    }
}
