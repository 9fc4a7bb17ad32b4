#pragma warning disable 1591

namespace SolraDex.Alyante.MG_Documenti {
	
	
	[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	[global::System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(DescrizioneLinguaDocumentiMG_Validations))]
	public class DescrizioneLinguaDocumentiMG : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey> {
		
		static DescrizioneLinguaDocumentiMG() {
			global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG), typeof(SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG_Validations)), typeof(SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG));
		}
		
		public DescrizioneLinguaDocumentiMG() {
		}

		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4)]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		internal string CodLinguaMg52 {
			get {
				return this._codLinguaMg52;
			}
			private set {
				if ((object.Equals(value, _codLinguaMg52) == false)) {
					this.OnPropertyChanging("CodLinguaMg52");
					this._codLinguaMg52 = value;
					this.OnPropertyChanged("CodLinguaMg52");
				}
			}
		}

		private string _codLinguaMg52;

		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4000)]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public string Descrizione {
			get {
				return this._descrizione;
			}
			set {
				if ((object.Equals(value, _descrizione) == false)) {
					this.OnPropertyChanging("Descrizione");
					this._descrizione = value;
					this.OnPropertyChanged("Descrizione");
				}
			}
		}

		private string _descrizione;

		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public int Iddeslin {
			get {
				return this._iddeslin;
			}
			set {
				if ((object.Equals(value, _iddeslin) == false)) {
					this.OnPropertyChanging("Iddeslin");
					this._iddeslin = value;
					this.OnPropertyChanged("Iddeslin");
				}
			}
		}

		private int _iddeslin;

		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public int Idprov {
			get {
				return this._idprov;
			}
			set {
				if ((object.Equals(value, _idprov) == false)) {
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}

		private int _idprov;

		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(4, 0)]
		public decimal ProvidFw4a {
			get {
				return this._providFw4a;
			}
			set {
				if ((object.Equals(value, _providFw4a) == false)) {
					this.OnPropertyChanging("ProvidFw4a");
					this._providFw4a = value;
					this.OnPropertyChanged("ProvidFw4a");
				}
			}
		}

		private decimal _providFw4a;

		public new DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey CurrentKey {
			get {
				return ((DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey)(((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		[global::System.Runtime.Serialization.DataMember()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelation()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public global::SolraDex.Alyante.CO_TabelleModulo.LinguaCO LinguaCO {
			get {
				return this._linguaCO;
			}
			set {
				if ((object.Equals(value, _linguaCO) == false)) {
					this.OnPropertyChanging("LinguaCO");
					this._linguaCO = value;
					if ((value != null)) {
						this.CodLinguaMg52 = ((string)(value.@GetPropertyValue("CodLingua")));
					}
					else {
						this.CodLinguaMg52 = null;
					}
					this.OnPropertyChanged("LinguaCO");
				}
			}
		}

		private global::SolraDex.Alyante.CO_TabelleModulo.LinguaCO _linguaCO;

        public void SetExternal_LinguaCO_FromKey(global::SolraDex.Alyante.CO_TabelleModulo.LinguaCO.LinguaCOKey externalKey) {
            this.LoadExternal("LinguaCO", externalKey);
        }
		
		public override global::System.Boolean Equals(global::System.Object obj) {
            if (!base.Equals(obj)) {
                return false;
            }

			DescrizioneLinguaDocumentiMG temp = ((DescrizioneLinguaDocumentiMG)(obj));
			if ((object.Equals(this.Iddeslin, temp.Iddeslin) == false)) {
				return false;
			}

			if ((base.CustomEqualityEvaluationForAddedItems(temp) == false)) {
				return false;
			}

			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DescrizioneLinguaDocumentiMG > extender = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DescrizioneLinguaDocumentiMG >);
			if ((extender == null)) {
				return true;
			}
			else {
				return extender.ExtendEquals(temp);
			}
		}
		
		public override global::System.Int32 GetHashCode() {
			global::System.Int32 hashCode = this.Iddeslin.GetHashCode();
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DescrizioneLinguaDocumentiMG > extender = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DescrizioneLinguaDocumentiMG >);
			if ((extender == null)) {
				return hashCode;
			}
			else {
				return (hashCode ^ extender.ExtendGetHashCode());
			}
		}

		public static global::System.Boolean operator ==(SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG obj, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG other) {
			if (((object)obj != null)) {
				return obj.Equals(other);
			}
			else {
				return ((object)other == null);
			}
		}

		public static global::System.Boolean operator !=(SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG obj, SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG other) {
			return (obj == other == false);
		}
		
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey() {
			return new SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey();
		}
		
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity) {
			return new SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey(((SolraDex.Alyante.MG_Documenti.DescrizioneLinguaDocumentiMG)(currentEntity)));
		}
	
		[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public class DescrizioneLinguaDocumentiMGKey : global::SolraDex.AlyCE.DomainModel.BaseKey {
			
			public DescrizioneLinguaDocumentiMGKey() {
			}
			
			public DescrizioneLinguaDocumentiMGKey(DescrizioneLinguaDocumentiMG currentEntity) : 
			        base(currentEntity) {
			}
			
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public int Iddeslin {
				get {
					if ((this.@EntityOwner != null)) {
						return ((DescrizioneLinguaDocumentiMG)(this.@EntityOwner)).Iddeslin;
					}
					else {
						return this._iddeslin;
					}
				}
				set {
					this._iddeslin = value;
					if ((this.@EntityOwner != null)) {
						((DescrizioneLinguaDocumentiMG)(this.@EntityOwner)).Iddeslin = value;
					}
				}
			}

			private int _iddeslin;
		}

        public static class DatabaseInformations {
			public const string TableName = "MG0S_DESLINGUA";
			
			public const string CodLinguaMg52 = "MG0S_CODLINGUA_MG52";
			
			public const string Descrizione = "MG0S_DESCRIZIONE";
			
			public const string Iddeslin = "MG0S_IDDESLIN";
			
			public const string Idprov = "MG0S_IDPROV";
			
			public const string ProvidFw4a = "MG0S_PROVID_FW4A";
		}

        public static class Informations {
			
			/// <summary>
			/// Nome dell'entity.
			/// </summary>
			public const string EntityName = "DescrizioneLinguaDocumentiMG";
			
			/// <summary>
			/// Nome dell'EntitySet.
			/// </summary>
			public const string EntitySetName = "DescrizioneLinguaDocumentiMGSet";
			
			public const string CodLinguaMg52 = "CodLinguaMg52";
			
			public const string Descrizione = "Descrizione";
			
			public const string Iddeslin = "Iddeslin";
			
			public const string Idprov = "Idprov";
			
			public const string ProvidFw4a = "ProvidFw4a";
			
			public const string LinguaCO = "LinguaCO";
		}
	}
}

#pragma warning restore 1591
