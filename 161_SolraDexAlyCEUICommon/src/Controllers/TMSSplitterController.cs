/*
 * Renders a splitter on the client and turns its client-side moves into layout changes on the
 * server. Creation sends one add action with orientation, bitmap, visibility and an optional
 * color. Later, a double click or a changed Top or Left value is passed to the splitter as a
 * PositionChangedEventArgs, which the splitter forwards to its parent control.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Enums;
using SolraDex.AlyCE.UI.Common.EventsArgs;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSSplitterController : BaseController
    {
        public TMSSplitterController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        #region Override

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            VBRenderAction v = new VBRenderAction(Component.Id.ToString())
                                   {
                                       Action = "add",
                                       Type = "splitter",
                                   };
            AddDefaults(v);

            // Enabled is written only when true; for a disabled splitter the attribute is left
            // out.
            if (Component.Enabled)
            {
                v.SetAttribute("Enabled", true);
            }

            TMSSplitter splitter = (TMSSplitter)Component;
            SplitterLayoutInfo slInfo = (SplitterLayoutInfo)splitter.LayoutInfo;
            v.SetAttribute("Vertical", slInfo.Orientation == Orientation.Vertical);
            v.SetAttribute("EnabledBitmap", splitter.EnabledBitmap);
            v.SetAttribute("Visible", splitter.Visible);
            // Color is omitted when null or empty.
            if (!String.IsNullOrEmpty(splitter.Color))
            {
                v.SetAttribute("Color", splitter.Color);
            }

            yield return v;
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            base.ReceiveEvent(vbr);

            TMSSplitter splitter = (TMSSplitter)Component;

            // The base handler runs for every event. Only MouseDblClick goes on to notify the
            // parent, with args built from a flag instead of an offset.
            if (!String.Equals(vbr.Type, "MouseDblClick")) return;
            PositionChangedEventArgs posChanged = new PositionChangedEventArgs(true);
            splitter.NotifyParentControl(posChanged);

        }

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            base.ReceiveUpdate(vbr);

            // Each key starts from the position stored in the layout, so a Top and a Left in one
            // update are applied one after the other. The position is written back on every key,
            // even unrelated ones.
            foreach (string key in vbr.Keys())
            {
                int x = (int)Component.LayoutInfo.Pos.X;
                int y = (int)Component.LayoutInfo.Pos.Y;
                int offset = 0;
                if (String.Equals("Top", key))
                {
                    int newVal = Utils.ToInt((string)vbr.GetAttribute("Top"));
                    // The offset is the new value minus the old one. A splitter at Y 200 that
                    // receives Top "230" gets offset 30, and the parent is notified with 30; an
                    // unchanged value gives 0 and no notification.
                    offset = newVal - y;
                    y = newVal;
                }
                else if (String.Equals("Left", key))
                {
                    int newVal = Utils.ToInt((string)vbr.GetAttribute("Left"));
                    offset = newVal - x;
                    x = newVal;
                }
                ((ILayoutInfoSet)((TMSSplitter)Component).LayoutInfo).Pos = new System.Windows.Point(x, y);
                if (offset != 0)
                {
                    PositionChangedEventArgs posChanged = new PositionChangedEventArgs(offset);
                    ((TMSSplitter)Component).NotifyParentControl(posChanged);
                }
            }
        }

        #endregion
    }
}
