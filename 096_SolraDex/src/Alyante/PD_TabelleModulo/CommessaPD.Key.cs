namespace SolraDex.Alyante.PD_TabelleModulo
{
	public partial class CommessaPD
	{
		/// <summary><para>Dati informativi sulla chiave di questa entità.</para></summary>
		[System.Runtime.Serialization.DataContractAttribute(IsReference = true)]
		public class CommessaPDKey : SolraDex.AlyCE.DomainModel.BaseKey
		{
			/// <summary>Inizializza una nuova istanza della classe.</summary>
			public CommessaPDKey() { }
			/// <summary>Inizializza una nuova istanza della classe, condividendo i riferimenti di una entità.</summary>
			public CommessaPDKey(CommessaPD currentEntity) : base(currentEntity) { }

			/// <summary><para>Dati informativi sulla chiave di questa entità.</para></summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public System.String CodCommessa
			{
				get
				{
					// While the key is bound to an owning entity, it reads that entity's fields.
					// The local field matters only for a standalone key.
					if (this.EntityOwner != null) { return ((CommessaPD)this.EntityOwner).CodCommessa; }
					return this._codCommessa;
				}
				set
				{
					// The local copy is written even when an owner exists. Writing through the
					// owner's setter raises that entity's change events.
					this._codCommessa = value;
					if (this.EntityOwner != null)
					{
						((CommessaPD)this.EntityOwner).CodCommessa = value;
					}
				}
			}

			private System.String _codCommessa;

			/// <summary><para>Dati informativi sulla chiave di questa entità.</para></summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public System.Decimal CodSotcomm
			{
				get
				{
					if (this.EntityOwner != null) { return ((CommessaPD)this.EntityOwner).CodSotcomm; }
					return this._codSotcomm;
				}
				set
				{
					this._codSotcomm = value;
					if (this.EntityOwner != null)
					{
						((CommessaPD)this.EntityOwner).CodSotcomm = value;
					}
				}
			}

			private System.Decimal _codSotcomm;

			/// <summary><para>Dati informativi sulla chiave di questa entità.</para></summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null) { return ((CommessaPD)this.EntityOwner).DittaCg18; }
					return this._dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
					{
						((CommessaPD)this.EntityOwner).DittaCg18 = value;
					}
				}
			}

			private System.Decimal _dittaCg18;
		}
	}
}
