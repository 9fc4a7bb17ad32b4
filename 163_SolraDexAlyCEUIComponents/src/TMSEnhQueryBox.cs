/*
 * Holds the controls of one filter row inside a TMSEnhQueryContainer, in a stack slot of fixed
 * height with absolute positioning inside it. Index orders the rows and also sets each row's block
 * of tab indexes. SetControlsWidth finds the children by their tag constants, widens both value
 * controls and repositions the lookups.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Converters;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components
{
    internal class TMSEnhQueryBox : TMSFrame
    {
        /// <summary>
        /// SetControlsWidth expects exactly one child with each value tag, because Single throws
        /// otherwise.
        /// </summary>
        internal const string Value1ControlTag = "Value1Control";
        internal const string Value2ControlTag = "Value2Control";
        internal const string Lookup1ControlTag = "Lookup1Control";
        internal const string Lookup2ControlTag = "Lookup2Control";

        private const int InnerPanelHeight = 35;
        private const int TabIndexRange = 20;

        internal int Index
        {
            get;
            set;
        }
        internal string Alias
        {
            get;
            set;
        }
        internal double ComponentWidth
        {
            get;
            set;
        }

        internal TMSEnhQueryBox(TMSEnhQueryContainer container)
            : base(false)
        {
            if (container == null)
            {
                throw new ArgumentNullException("container");
            }

            base.LayoutInfo = new StackLayoutInfo(InnerPanelHeight);
            base.LayoutManager = new AbsoluteLayoutManager();
        }

        internal void MoveToTop(TMSEnhQueryContainer container)
        {
            if (container == null)
            {
                throw new ArgumentNullException("container");
            }

            // For example, with A=0, B=1 and C=2, moving C to the top gives C=0, A=1 and B=2.
            Index = 0;
            foreach (var box in container.AllBoxes())
            {
                if (!object.Equals(this.Alias, box.Alias))
                {
                    box.Index++;
                }
            }
        }

        public void SetTabIndexes()
        {
            var children = this.GetControls().ToList();
            if (!children.Any())
            {
                return;
            }

            // Each box owns 20 tab indexes after 20 × Index, so Index 2 gives 41, 42 and onward;
            // more than 20 children would run into the next box's block.
            var i = (TabIndexRange * this.Index) + 1;
            foreach (var child in children)
            {
                child.TabIndex = i++;
            }
        }

        #region CODE FOR FIXING CONTROLS WIDTH

        public void SetControlsWidth(double maxWidth)
        {
            var controls = this.GetControls().ToList();
            if (!controls.Any())
            {
                return;
            }

            double? widthDelta, right;

            var value1 = controls.Single(c => object.Equals(Value1ControlTag, c.Tag)).LayoutInfo;
            // The delta is taken before value1's width is overwritten; for example, a width of 100
            // and a maxWidth of 150 give a delta of 50.
            widthDelta = maxWidth - value1.Size.Width;
            var size1 = value1.Size;
            size1.Width = maxWidth;
            ((ILayoutInfoSet)value1).Size = size1;

            var value2 = controls.Single(c => object.Equals(Value2ControlTag, c.Tag)).LayoutInfo;
            var pos2 = value2.Pos;
            var size2 = value2.Size;
            // Value2 shifts right by the same delta so it stays beside the widened value1. Right
            // is its new right edge.
            pos2.X += widthDelta.Value;
            size2.Width = maxWidth;
            right = pos2.X + size2.Width;
            var value2Set = (ILayoutInfoSet)value2;
            value2Set.Pos = pos2;
            value2Set.Size = size2;

            foreach (var lookup1 in controls.Where(c => object.Equals(Lookup1ControlTag, c.Tag)))
            {
                var layout1 = lookup1.LayoutInfo;
                var pos1 = layout1.Pos;
                pos1.X += widthDelta.Value;
                ((ILayoutInfoSet)layout1).Pos = pos1;
            }

            foreach (var lookup2 in controls.Where(c => object.Equals(Lookup2ControlTag, c.Tag)))
            {
                var layout2 = lookup2.LayoutInfo;
                var lookupPos2 = layout2.Pos;
                // The second lookup is placed 5 units after value2's right edge, whatever its
                // previous X was.
                lookupPos2.X = right.Value + 5;
                ((ILayoutInfoSet)layout2).Pos = lookupPos2;
            }
        }

        #endregion // CODE FOR FIXING CONTROLS WIDTH
    }
}
