/*
 * Rebuilds a wrapped form descriptor as a vertical stack of rows. Init copies the form's caption
 * and bindings, then flattens each non-menu container the subclass supplies into leaf controls. It
 * groups those leaves into horizontal rows inside one borderless frame per container and appends
 * the form's toolbar. Heights are summed along the way to give the adapter's absolute size, so
 * Init must run before that size or layout is read.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Metadata
{
	public abstract class BaseFormDescriptorAdapter : ContainerControlDescriptor, IFormDescriptor
	{
		/// <summary>
		/// Height of every row and of the base top margin.
		/// </summary>
		private const int NextDim = 30;
		private const int ToolbarDim = 50;

		#region Fields

		protected readonly IFormDescriptor FormDescriptor;

		#endregion Fields

		#region Constructors

		protected BaseFormDescriptorAdapter(IFormDescriptor formDescriptor) 
			: base("next")
		{
			if (formDescriptor == null)
			{
				throw new ArgumentNullException("formDescriptor");
			}
			FormDescriptor = formDescriptor;
		}

		#endregion Constructors
		
		public abstract bool CanHandle();
		protected abstract IList<ContainerControlDescriptor> TakeAllValidContainers();

		public override BaseControl CreateControl()
		{
			throw new Exception("should never be called");
		}

		public FormDescriptorInfo FormInfo
		{
			get
			{
				return FormDescriptor.FormInfo;
			}
		}

		public bool ToolbarEnabled
		{
			get
			{
				return FormDescriptor.ToolbarEnabled;
			}
		}

		public virtual void Init()
		{
			var control = FormDescriptor as ControlDescriptor;
			if (control != null)
			{
				Caption = control.Caption;
				foreach (var binding in control.Bindings)
				{
					Bindings.Add(binding);
				}
			}

			var tmpContainers = TakeAllValidContainers()
				.Where(c => !(c is BaseMenuDescriptor))
				.ToList();

			double height = NextDim;
			if (ToolbarEnabled)
			{
				// Integer division: 50 / 2 gives 25, so the starting height is 55 with a toolbar
				// and 30 without.
				height += ToolbarDim / 2;
			}

			foreach (var next in tmpContainers)
			{
				var tmpNextFrame = new TMSFrameDescriptor(next.Name)
				{
					HasBorder = false,
					LayoutManager = new StackLayoutManager()
				};

				Add(tmpNextFrame);

				// Leaves are taken depth-first, so nested containers disappear and only their
				// controls end up in rows.
				RearrangeAndAdd(CollectAllChilds(next), tmpNextFrame);

				double frameHeight = 0;

				// Enumerating the frame yields the row frames RearrangeAndAdd just created; with 3
				// rows each gets 30, giving frameHeight 90.
				foreach (var forAdd in tmpNextFrame)
				{
					var info = new StackLayoutInfo(NextDim);
					forAdd.LayoutInfo = info;
					frameHeight += info.Dim;
				}

				height += frameHeight;
				tmpNextFrame.LayoutInfo = new StackLayoutInfo(frameHeight);
			}

			// Only items the form itself enumerates are searched; SingleOrDefault throws if there
			// is more than one toolbar.
			var toolbar = ((IEnumerable)FormDescriptor)
				.OfType<TMSToolbarDescriptor>()
				.SingleOrDefault();

			if (toolbar != null)
			{
				var info = new StackLayoutInfo(ToolbarDim);
				toolbar.LayoutInfo = info;
				Add(toolbar);

				height += info.Dim;
			}

			// Enumerable.Max throws on an empty sequence, so at least one non-menu container is
			// required.
			var width = tmpContainers.Max(c => c.LayoutInfo.Size.Width);

			Size s = new Size(width, height);
			LayoutInfo = new AbsoluteLayoutInfo(s);
			LayoutManager = new StackLayoutManager();
		}

		protected IList<ControlDescriptor> CollectAllChilds(ContainerControlDescriptor container)
		{
			var res = new List<ControlDescriptor>();
			CollectAllChilds(container, res);
			return res;
		}

		private static void CollectAllChilds(IEnumerable<ControlDescriptor> enumerable, ICollection<ControlDescriptor> collector)
		{
			if (enumerable == null)
			{
				throw new ArgumentNullException("enumerable");
			}
			if (collector == null)
			{
				throw new ArgumentNullException("collector");
			}
			foreach (var cur in enumerable)
			{
				// Any child that is itself enumerable as descriptors is recursed into instead of
				// being collected.
				var cd = cur as IEnumerable<ControlDescriptor>;
				if (cd == null)
				{
					collector.Add(cur);
				}
				else
				{
					CollectAllChilds(cd, collector);
				}
			}
		}

		private static void RearrangeAndAdd(IList<ControlDescriptor> childs, ContainerControlDescriptor root)
		{
			if (childs == null)
			{
				throw new ArgumentNullException("childs");
			}
			if (root == null)
			{
				throw new ArgumentNullException("root");
			}

			TMSFrameDescriptor k = null;
			for (int index = 0; index < childs.Count; index++)
			{
				double width;
				var curChild = childs[index];
				var v = curChild as TMSValueDescriptor;
				// A new row starts at the first child, at each label and at each flag value; the
				// row's starter is given width 200, and the others keep their own width. For
				// example, label, value, value, flag yields rows [label, value, value] and [flag].
				if (index == 0 || curChild is TMSLabelDescriptor || (v != null && v.IsFlag))
				{
					k = new TMSFrameDescriptor(string.Format("nextframe_{0}", Guid.NewGuid()))
					{
						HasBorder = false,
						LayoutManager = new StackLayoutManager(Orientation.Horizontal, false)
					};

					// Guid-based names keep row frames distinct across repeated calls.
					root.Add(k);

					width = 200;
				}
				else
				{
					width = curChild.LayoutInfo.Size.Width;
				}

				if (k == null)
				{
					throw new Exception("initialization error!");
				}

				curChild.LayoutInfo = new StackLayoutInfo(width);
				k.Add(curChild);
			}
		}


		/// <summary>
		/// Exposes the AbsoluteLayoutInfo set by Init through the form interface.
		/// </summary>
		ILayoutInfo IFormDescriptor.LayoutInfo
		{
			get { return LayoutInfo; }
		}
	}
}
