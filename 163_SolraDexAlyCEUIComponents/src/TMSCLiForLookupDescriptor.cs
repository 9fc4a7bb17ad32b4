/*
 * Describes the TMSCliForLookup control and builds it with the value extractors parsed from the
 * ValueExtractor setting, which falls back to CliForValueExtractor.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Components {

	public class TMSCLiForLookupDescriptor : TMSLookupDescriptor {

		public const String CliForLookupName = "ClienteFornitoreMG";
		public const String CliForValueExtractor = "CG44_CLIFOR";

		public TMSCLiForLookupDescriptor(String name) : base(name) {
		}

		public override BaseControl CreateControl() {
			var c = new TMSCliForLookup(ComputeValueExtraxtor());
			return Init(c);
		}

		/// <summary>
		/// An empty setting takes the default and stores it back into ValueExtractor. A setting
		/// containing '|' is split with the empty pieces dropped, so "A||B|" gives ["A","B"]. Any
		/// other setting gives a single element.
		/// </summary>
		protected override String[] ComputeValueExtraxtor() {
			if (String.IsNullOrEmpty(ValueExtractor)) {
				ValueExtractor = CliForValueExtractor;
				return new String[] { ValueExtractor };
			}

			String[] extractors;
			if (ValueExtractor.IndexOf('|') > -1) {
				extractors = ValueExtractor.Split(new Char[] { '|' }, StringSplitOptions.RemoveEmptyEntries);
				if (Logger.IsInfoEnabled()) {
					Logger.Info("Multiple ValueExtractors from '{0}': '{1}'", ValueExtractor, String.Join("<->", extractors));
				}
			} else {
				extractors = new[] { ValueExtractor };
			}
			return extractors;
		}

	}

}
