namespace SolraDex.Alyante.PD_TabelleModulo
{
	/// <summary>Entità &lt;&lt;CommessaPD&gt;&gt;</summary>
	[System.ComponentModel.DataAnnotations.MetadataType(typeof(CommessaPD_Validations))]
	[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	public partial class CommessaPD : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<CommessaPD.CommessaPDKey>, SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale
	{
		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;CodCausCi03&gt;&gt;.</summary>
		private System.String _codCausCi03;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;CodCommessa&gt;&gt;.</summary>
		private System.String _codCommessa;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;CodSotcomm&gt;&gt;.</summary>
		private System.Decimal _codSotcomm;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;Descr&gt;&gt;.</summary>
		private System.String _descr;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;DittaCg18&gt;&gt;.</summary>
		private System.Decimal _dittaCg18;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;IdcigcupCo1h&gt;&gt;.</summary>
		private System.Nullable<System.Int32> _idcigcupCo1h;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;IdmediaCg99&gt;&gt;.</summary>
		private System.Nullable<System.Decimal> _idmediaCg99;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;Pd25Guid&gt;&gt;.</summary>
		private System.Guid _pd25Guid;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;PubblicazioneAttualeCO&gt;&gt;.</summary>
		private SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO _pubblicazioneAttualeCO;

		///<summary>Variabile di appoggio
		///della proprietà &lt;&lt;RemovedPubblicazioneAttualeCO&gt;&gt;.</summary>
		private SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO _removedPubblicazioneAttualeCO;

		private void PartialConstructor()
		{
			// Each new instance gets its own GUID. The value goes through the setter, so its
			// change notifications run during construction.
			Pd25Guid = System.Guid.NewGuid();
		}

private void PreGet_EntityCode(ref int entityCode)
{
    // This is the value IWithPubblicazioneAttuale.EntityCode returns for this entity.
    entityCode = 10;
}



		///<summary>Inizializzazione statica della classe.</summary>
		static CommessaPD()
		{
			// Attaches the CommessaPD_Validations metadata to CommessaPD for TypeDescriptor-based
			// lookups, which do not read the MetadataType attribute on their own. The static
			// constructor runs once per type, before the first instance is created or a static
			// member is used.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(CommessaPD), typeof(CommessaPD_Validations)), typeof(CommessaPD));
		}
		///<summary>Inizializza una nuova istanza di classe.</summary>
		public CommessaPD()
		{
			PartialConstructor();
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;CodCausCi03&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(4)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.String CodCausCi03
		{
			get
			{
				return this._codCausCi03;
			}
			set
			{
				// Assigning the current value does nothing and sends no notifications. Changing
				// fires before the field is written and Changed after it, so listeners see the old
				// value, then the new one. Every setter below follows the same pattern.
				if (!object.Equals(value, this._codCausCi03))
				{
					this.OnPropertyChanging("CodCausCi03");

					this._codCausCi03 = value;
					this.OnPropertyChanged("CodCausCi03");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;CodCommessa&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(25)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.String CodCommessa
		{
			get
			{
				return this._codCommessa;
			}
			set
			{
				if (!object.Equals(value, this._codCommessa))
				{
					this.OnPropertyChanging("CodCommessa");

					this._codCommessa = value;
					this.OnPropertyChanged("CodCommessa");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;CodSotcomm&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(4, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal CodSotcomm
		{
			get
			{
				return this._codSotcomm;
			}
			set
			{
				// object.Equals compares decimals by value. Setting 1.00 when 1.0 is stored raises
				// no events and keeps the stored scale.
				if (!object.Equals(value, this._codSotcomm))
				{
					this.OnPropertyChanging("CodSotcomm");

					this._codSotcomm = value;
					this.OnPropertyChanged("CodSotcomm");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;Descr&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(255)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.String Descr
		{
			get
			{
				return this._descr;
			}
			set
			{
				if (!object.Equals(value, this._descr))
				{
					this.OnPropertyChanging("Descr");

					this._descr = value;
					this.OnPropertyChanged("Descr");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;DittaCg18&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				if (!object.Equals(value, this._dittaCg18))
				{
					this.OnPropertyChanging("DittaCg18");

					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;IdcigcupCo1h&gt;&gt;.</summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		public System.Nullable<System.Int32> IdcigcupCo1h
		{
			get
			{
				return this._idcigcupCo1h;
			}
			set
			{
				if (!object.Equals(value, this._idcigcupCo1h))
				{
					this.OnPropertyChanging("IdcigcupCo1h");

					this._idcigcupCo1h = value;
					this.OnPropertyChanged("IdcigcupCo1h");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;IdmediaCg99&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(12, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.Decimal> IdmediaCg99
		{
			get
			{
				return this._idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, this._idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");

					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>Ottiene o imposta il valore della proprietà &lt;&lt;Pd25Guid&gt;&gt;.</summary>
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Guid Pd25Guid
		{
			get
			{
				return this._pd25Guid;
			}
			set
			{
				if (!object.Equals(value, this._pd25Guid))
				{
					this.OnPropertyChanging("Pd25Guid");

					this._pd25Guid = value;
					this.OnPropertyChanged("Pd25Guid");
				}
			}
		}

		/// <summary>Ottiene la chiave di questa entità.</summary>
		public SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey CurrentKey
		{
			get { return (SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey)(this as SolraDex.AlyCE.DomainModel.IEntityWithKey).CurrentKey; }
		}

		/// <summary>Entità &lt;&lt;PubblicazioneAttualeCO&gt;&gt; non più relazionata e da rimuovere.</summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO
		{
			get { return this._removedPubblicazioneAttualeCO; }
			set { this._removedPubblicazioneAttualeCO = value; }
		}

		/// <summary>Relazione a una entità legata tramite vincolo di chiave esterna.</summary>
		/// <remarks>Ottiene o imposta la PubblicazioneAttualeCO di questa CommessaPD.</remarks>
		/// <value>Rappresenta la collezione di chiavi esterne facenti capo a <see cref="SolraDex.Alyante.PD_TabelleModulo.CommessaPD"/>.</value>
		[SolraDex.AlyCE.DomainModel.InternalSingleRelationAttribute()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get { return this._pubblicazioneAttualeCO;  }
			internal set
			{
				if (!object.Equals(value, this._pubblicazioneAttualeCO))
				{
					// Runs before any field or event changes, so if the value is rejected here the
					// entity is left as it was.
					this.ValidateInternalRelationCondition<SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
					this.OnPropertyChanging("PubblicazioneAttualeCO");
					// Only clearing to null puts the old instance in RemovedPubblicazioneAttualeCO
					// for deletion on save. Replacing one non-null instance with another leaves
					// the old one out of GetRemovableEntities. Clearing also leaves Pd25Guid as it
					// was.
					if (value == null)
						this.RemovedPubblicazioneAttualeCO = this._pubblicazioneAttualeCO;
					else
					{
						// Activates two way navigation
						(value as SolraDex.AlyCE.DomainModel.IEntity).ParentEntity = this;
					}
					this._pubblicazioneAttualeCO = value;
					if (value != null)
					{
						// The child's "Guid" value is copied into Pd25Guid, replacing the GUID
						// made in the constructor, so the record and its publication share one
						// GUID. The unboxing cast throws if that value is null or not a Guid. It
						// reads through the property, so it must come after the field assignment
						// above. Pd25Guid raises its own change events nested inside this
						// property's pair.
						this.Pd25Guid = (System.Guid)(PubblicazioneAttualeCO as SolraDex.AlyCE.DomainModel.BaseEntity).GetPropertyValue("Guid");
					}
					// Raised after both the field and Pd25Guid are updated and before
					// PropertyChanged. Handlers receive the new value, which is null when the
					// relation was cleared.
					if(this._OnPubblicazioneAttualePropertyChanged != null) this._OnPubblicazioneAttualePropertyChanged(this, new SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs(value));
					this.OnPropertyChanged("PubblicazioneAttualeCO");
				}
			}
		}

		/// <summary>
		/// 	<para>Nome dell'entità nello schema del modello concettuale (relativo a questa classe).</para>
		/// </summary>
		string SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityName
		{
		    // Same string as Informations.EntityName.
		    get { return "CommessaPD"; }
		}

		/// <summary>
		/// <para>Ottiene la pubblicazione effettuata.</para>
		/// </summary>
		SolraDex.AlyCE.Shared.Contracts.DomainModel.IPubblicazioneAttualeContract SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.PubblicazioneAttuale
		{
		    get { return this.PubblicazioneAttualeCO; }
		}

		/// <summary>
		/// 	Guid di pubblicazione.
		/// </summary>
		System.Guid SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.Guid
		{
		    // The publication GUID is Pd25Guid, so it changes whenever a publication record is
		    // attached.
		    get { return this.Pd25Guid; }
		}

		/// <summary>
		/// 	Ottiene il codice che rappresenta questa entità nei sistemi di pubblicazione.
		/// </summary>
		int SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.EntityCode
		{
		    get 
		    {
		        // It would stay 0 only if PreGet_EntityCode left it untouched; that method sets it
		        // to 10.
		        int entityCode = 0;
		        this.PreGet_EntityCode(ref entityCode);  
		        return entityCode; 
		    }
		}

		/// <summary>
		/// 	Ottiene i parametri aggiuntivi da pubblicare.
		/// </summary>
		object[] SolraDex.AlyCE.Shared.Contracts.DomainModel.IWithPubblicazioneAttuale.AdditionalParams
		{
		    get 
		    {
		        // Always null, so this entity publishes no additional parameters.
		        return null;
		    }
		}

		/// <summary>
		/// Metodo per la creazione di un nuovo item utilizzabile dall'entity designer per creare nuove istanze di '<see cref="PubblicazioneAttualeCO"/>' gestite dall'entità '<see cref="CommessaPD"/>'.
		/// </summary>
		/// <returns>Nuova istanza creata di '<see cref="PubblicazioneAttualeCO"/>'.</returns>
		/// <remarks><i>Questo metodo non è pensato per essere utilizzato all'interno della logica dell'applicazione</i>.<br/>Il metodo da utilizzare nelle applicazioni è '<see cref="PubblicazioneAttualeCO"/>'.</remarks>
		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
		{
			// The new instance is not attached. It becomes related only once assigned to
			// PubblicazioneAttualeCO, whose setter is internal.
			var result = new SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO();
			((SolraDex.AlyCE.DomainModel.IEntity)result).InitializeWithDefaults();
			return result;
		}

		/// <summary>
		/// <para>Restituisce la collezione di entità che verranno rimosse quando questa entità sarà salvata.</para>
		/// </summary>
		/// <returns><para>La collezione che rappresenta le entità non più relazionate con questa entità e, di conseguenza, da rimuovere dalla base dati.</para></returns>
		/// <remarks>
		/// <para>Le entità rimosse da questa collezione dovranno essere cancellate manualmente.</para>
		/// </remarks>
		protected override System.Collections.Generic.IEnumerable<SolraDex.AlyCE.DomainModel.IEntity> GetRemovableEntities()
		{
			// Yields exactly one element, and it is null unless the relation was cleared to null,
			// so consumers must skip null entries.
			yield return this.RemovedPubblicazioneAttualeCO;
		}

		/// <summary>
		/// 	Determina se l'istanza corrente di <see cref="CommessaPD" /> è uguale a un'altra istanza della stessa.
		/// </summary>
		/// <param name="obj">L'oggetto <see cref="CommessaPD" /> da confrontare con l'istanza corrente.</param>
		/// <returns>
		/// 	<para>true se l'istanza specificata di <see cref="CommessaPD" /> è uguale all'istanza corrente; in caso contrario, false.</para>
		/// </returns>
		/// <remarks>
		/// 	<para>Due istanze di questa classe uguali hanno tutti i valori delle proprietà chiave (<see cref="SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey"/>) e i valori delle intere collezioni di entità aggiuntive (ossia, gli elementi aggiunti a collezioni gestite da questa classe manualmente) uguali.</para>
		/// 	<para>Una classe può ereditare gli effetti di questo metodo semplicemente ereditando dalla classe <see cref="SolraDex.Alyante.PD_TabelleModulo.CommessaPD" />, e a sua volta la classe erediterà i comportamenti di eguaglianza. Se la classe deve fornire un comportamento aggiuntivo, è necessario implementare <see cref="SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals&lt;TEntity&gt;" />.</para>
		/// </remarks>
		public override bool Equals(object obj)
		{
			// The cast below succeeds only for a CommessaPD. Any other object that gets past
			// base.Equals throws InvalidCastException there.
			if(!base.Equals(obj)) return false;
			var other = (SolraDex.Alyante.PD_TabelleModulo.CommessaPD)obj;

			// Only the three key fields take part. Two records with the same DittaCg18,
			// CodCommessa and CodSotcomm are equal even if Descr, CodCausCi03 or Pd25Guid differ.
			if (!object.Equals(this.CodCommessa, other.CodCommessa)) return false;
			if (!object.Equals(this.CodSotcomm, other.CodSotcomm)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			// Also requires the manually added items to match.
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;

			// A subclass that implements ICanExtendEntityEquals adds its own comparison. Without
			// it, the key match decides.
			var extendEquals = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.PD_TabelleModulo.CommessaPD>;
			if (extendEquals == null) return true;
			return extendEquals.ExtendEquals(other);
		}

		/// <summary>
		/// 	Restituisce il codice hash per l'istanza corrente.
		/// </summary>
		/// <returns>
		/// 	<para>Il codice hash per l'istanza corrente.</para>
		/// </returns>
		/// <remarks>
		/// 	Il codice hash di una istanza di questa classe è il risultato di uno XOR a 32 bit dei codici hash di tutti i valori chiave (<see cref="SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey"/>) e dell'eventuale codice hash aggiuntivo.
		/// </remarks>
		public override int GetHashCode()
		{
			// Uses exactly the keys compared in Equals, so equal records hash alike. XOR lets
			// equal parts cancel: with CodSotcomm 5 and DittaCg18 5, the result is the CodCommessa
			// hash alone. The hash changes when a key field changes, so keys must not change while
			// the record sits in a hash set or dictionary.
			var result = (CodCommessa == null ? 0 : CodCommessa.GetHashCode()) ^ CodSotcomm.GetHashCode() ^ DittaCg18.GetHashCode();
			var extendGetHashCode = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.PD_TabelleModulo.CommessaPD>;
			if (extendGetHashCode == null) return result;
			return result ^ extendGetHashCode.ExtendGetHashCode();
		}

		/// <summary>
		/// 	Determina se le istanze specificate della stessa <see cref="CommessaPD" /> sono uguali.
		/// </summary>
		/// <param name="obj">Istanza sinistra di <see cref="CommessaPD" />.</param>
		/// <param name="other">Istanza destra di <see cref="CommessaPD" />.</param>
		/// <returns>
		/// 	<para>true se le due istanze specificate di <see cref="CommessaPD" /> sono uguali; in caso contrario, false.</para>
		/// </returns>
		/// <remarks>
		/// 	<para>Questo metodo si basa sull'implementazione del metodo <see cref="CommessaPD.Equals(object)">Equals(object)</see>.</para>
		/// </remarks>
		public static bool operator ==(SolraDex.Alyante.PD_TabelleModulo.CommessaPD obj, SolraDex.Alyante.PD_TabelleModulo.CommessaPD other)
		{
			// The casts to object force reference comparison, so this operator does not call
			// itself. Two nulls are equal, and a null left side against an instance is not.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		/// <summary>
		/// 	Determina se le istanze specificate della stessa <see cref="CommessaPD" /> sono diverse.
		/// </summary>
		/// <param name="obj">Istanza sinistra di <see cref="CommessaPD" />.</param>
		/// <param name="other">Istanza destra di <see cref="CommessaPD" />.</param>
		/// <returns>
		/// 	<para>true se le due istanze specificate di <see cref="CommessaPD" /> sono different; in caso contrario, false.</para>
		/// </returns>
		public static bool operator !=(SolraDex.Alyante.PD_TabelleModulo.CommessaPD obj, SolraDex.Alyante.PD_TabelleModulo.CommessaPD other)
		{
			return !(obj == other);
		}

		/// <summary>Questo metodo crea una nuova istanza della chiave per questa entità.</summary>
		/// <returns>Chiave appena creata.</returns>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			return new SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey();
		}

		/// <summary>Questo metodo crea una nuova istanza della chiave per questa entità.</summary>
		/// <param name="currentEntity">
		/// 	<para>Entità utilizzata per costruire la chiave appena creata, condividendone i riferimenti.</para>
		/// </param>
		/// <returns>Chiave appena creata.</returns>
		/// <remarks>
		/// 	<para>
		/// Al momento della creazione, la proprietà EntityOwner viene impostata con il riferimento all'entità specificata in input.
		///         Ciò significa che, a partire da questo momento, il valore di ciascuna proprietà di chiave viene determinato da quello impostato nell'entità corrente.
		/// </para>
		/// 	<para>
		/// <i>Eventuali modifiche nell'entità corrente si riverberano automaticamente nella chiave appena creata</i>.
		///     Inoltre, <i>eventuali modifiche apportate a un qualsiasi valore chiave della nuova istanza, viene comunque applicato/condiviso tra entrambe le istanze</i>.
		///         Ciò significa che è <i>sufficiente assegnare un valore a una sola delle due chiavi</i> (quella contenuta in entità o la chiave autonoma).
		/// </para>
		/// </remarks>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Throws InvalidCastException unless currentEntity is a CommessaPD. The key then reads
			// and writes that entity's fields.
			return new SolraDex.Alyante.PD_TabelleModulo.CommessaPD.CommessaPDKey((SolraDex.Alyante.PD_TabelleModulo.CommessaPD)currentEntity);
		}

		private System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> _OnPubblicazioneAttualePropertyChanged;
		/// <summary>
		/// 	La proprietà <see cref="PubblicazioneAttualeCO" /> è cambiata.
		/// </summary>
		public event System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged
		{
			add
			{
				System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> temp;
				System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> comparand;
				// Lock-free subscribe. If another thread changes the handler list between the read
				// and the swap, CompareExchange fails and the loop retries with the fresh list, so
				// no subscription is lost.
				do {
					temp = _OnPubblicazioneAttualePropertyChanged;
					comparand = (System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs>)System.Delegate.Combine(temp, value);
				} while(System.Threading.Interlocked.CompareExchange(ref _OnPubblicazioneAttualePropertyChanged, comparand, temp) != temp);
			}
			remove
			{
				System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> temp;
				System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs> comparand;
				do {
					temp = _OnPubblicazioneAttualePropertyChanged;
					// Removing a handler that was never added leaves the list unchanged. Removing
					// the last one leaves the field null, which the raise site checks.
					comparand = (System.EventHandler<SolraDex.AlyCE.Shared.Contracts.DomainModel.PubblicazioneEventArgs>)System.Delegate.Remove(temp, value);
				} while(System.Threading.Interlocked.CompareExchange(ref _OnPubblicazioneAttualePropertyChanged, comparand, temp) != temp);
			}
		}
	}
}
