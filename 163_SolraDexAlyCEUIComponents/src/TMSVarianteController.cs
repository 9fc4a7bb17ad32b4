/*
 * Before each update, and after the base step, trims variant parts: left-aligned values lose
 * trailing whitespace, right-aligned values lose leading whitespace.
 */
using System;

using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
	public class TMSVarianteController : BaseMultiTextController
	{
		public TMSVarianteController(BaseComponent component, IMessageBroker broker) : base(component, broker)
		{
		}

		protected override void BeforeUpdate(MultiTextPart part)
		{
			base.BeforeUpdate(part);

			if (!(part is MultiTextVariante)) return;

			// Null or empty values are left unchanged, so trimming never sees null.
			if (String.IsNullOrEmpty(part.Value)) return;

			string val;
			switch (part.Alignment)
			{
				case MultiTextAlignmentType.Left:
					val = part.Value.TrimEnd();
					break;
				case MultiTextAlignmentType.Right:
					val = part.Value.TrimStart();
					break;
				default:
					// Any other alignment throws for a non-empty variant value.
					throw new ArgumentOutOfRangeException();
			}
			part.Value = val;
		}
	}
}
