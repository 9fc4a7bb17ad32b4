/*
 * A bordered, captioned panel that adds itself to a parent frame when built and grows its stacked
 * height with each control it receives, so the parent's stack layout makes room for it. Each added
 * control raises StackLayoutInfo.Dim, by 25 unless a size is given.
 */
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;
using System;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer
{
    internal class ViewerStackPanel : BRIRENEXFrame
    {
        public ViewerStackPanel(BRIRENEXFrame mainStackPanel, string caption) : this(mainStackPanel, caption, 20)
        {
            
        }
        public ViewerStackPanel(BRIRENEXFrame mainStackPanel, string caption, double dim) 
        {
            if (mainStackPanel == null)
                throw new ArgumentNullException("mainStackPanel");

            HasBorder = true;
            Caption = caption;
            // LayoutInfo must be a StackLayoutInfo before the AddControl call below, because
            // AddControl casts it to grow Dim.
            LayoutInfo = new StackLayoutInfo(dim) { Margin = new Thickness(10, 5, 10, 5) };
            LayoutManager = new StackLayoutManager();
            mainStackPanel.AddControl(this);

            var brirenexStackContainer = new BRIRENEXFrame(false)
            {
                LayoutInfo = new StackLayoutInfo(20)
                {
                    Margin = new Thickness(5, 15, 5, 5)
                },
                LayoutManager = new DockLayoutManager()
            };
            // This goes through the overridden AddControl, so Dim grows by 25: with the default 20
            // the panel ends construction at 45.
            AddControl(brirenexStackContainer);
        }

        public void AddControl(BaseControl control, double dim)
        {
            base.AddControl(control);
            ((StackLayoutInfo)LayoutInfo).Dim += dim;
        }

        public override void AddControl(BaseControl control)
        {
            AddControl(control, 25);
        }
    }
}
