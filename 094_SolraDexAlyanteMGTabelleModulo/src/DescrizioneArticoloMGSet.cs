/*
 * Holds an article's description records, picks the one for the current session's two-letter
 * culture language, and links each attached record to its owning ArticoloMG when the collection
 * has one.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using Common = SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo {
	[DataContract()]
	public class DescrizioneArticoloMGSet:EntityCollection<DescrizioneArticoloMG> {
		public DescrizioneArticoloMG GetDescrizioneFromISOLanguage() {
			String isoLanguage = SolraDex.AlyCE.Common.Authentication.ServerSession.Current.UserConfiguration.Culture.CultureInfo.TwoLetterISOLanguageName;
			// An empty or Italian language code selects the record with an empty LinguaMg52;
			// SingleOrDefault throws if several such records exist.
			if (String.IsNullOrEmpty(isoLanguage) || String.Equals("it", isoLanguage, StringComparison.InvariantCultureIgnoreCase))
				//cerco la lingua italiana che ha LinguaMG==null
				return this.SingleOrDefault(desc =>String.IsNullOrEmpty(desc.LinguaMg52));
			else 
				{return this.FirstOrDefault(desc =>desc.LinguaCO != null && String.Equals( isoLanguage, desc.LinguaCO.Iso639));}
		}
		
		public DescrizioneArticoloMGSet() : base() {
		}
		public DescrizioneArticoloMGSet(List<DescrizioneArticoloMG> list) : base(list) {
		}
		public DescrizioneArticoloMGSet(ArticoloMG entity) : base(entity) {
		}
		public DescrizioneArticoloMGSet(BaseEntity entity) : base(entity) {
		}

		protected sealed override void AttachEntity(DescrizioneArticoloMG item) {
			// Without an ArticoloMG parent, the item's Parent is left unchanged.
			var parentEntity = ((IEntityCollection)this).ParentEntity as ArticoloMG;
			if (parentEntity != null) {
				item.Parent = parentEntity;
			}
		}
	}
}
