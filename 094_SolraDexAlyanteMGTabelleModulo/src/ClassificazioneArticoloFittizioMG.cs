/*
 * Holds one row of fictitious article classifications: a description of at most 72 characters and
 * the byte IndFittizio, its only identity field. Property setters raise change notifications only
 * when the value differs. Equals, GetHashCode and the nested key class all work from IndFittizio.
 * The static constructor registers the validation metadata type, and DatabaseInformations maps
 * each property to its column.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// magazzino magazzino in:classificazioni articolo fittizie
	/// </summary>
	[MetadataType(typeof(ClassificazioneArticoloFittizioMG_Validations))]
	[DataContract(IsReference=true)]
	public class ClassificazioneArticoloFittizioMG : BaseEntity, IEntityWithTypedKey<ClassificazioneArticoloFittizioMG.ClassificazioneArticoloFittizioMGKey>
	{
		#region Primitive Properties
		private  string _descr;
		
		/// <summary>
		/// magazzino:classificazioni articolo fittizie:descrizione
		/// </summary>
		[DataMember]
		[MaxTextLength(72)]
		public string Descr
		{
			get { return _descr; }
			set
			{
				// object.Equals here compares string contents, so assigning an equal string raises
				// no notification.
				if (!object.Equals(value, this._descr))
				{
					this.OnPropertyChanging("Descr");
					this._descr = value;
					this.OnPropertyChanged("Descr");
				}
			}
		}
		
		/// <summary>
		/// Sole identity field. As a byte it holds 0 to 255, and it is Mandatory while Descr is
		/// not.
		/// </summary>
		private  byte _indFittizio;
		
		/// <summary>
		/// magazzino:classificazioni articolo fittizie:valore codice fittizio
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndFittizio
		{
			get { return _indFittizio; }
			set
			{
				// Both bytes are boxed and compared by value, so assigning the same number, for
				// example 3 over 3, raises no notifications.
				if (!object.Equals(value, this._indFittizio))
				{
					this.OnPropertyChanging("IndFittizio");
					this._indFittizio = value;
					this.OnPropertyChanged("IndFittizio");
				}
			}
		}
		#endregion

		#region Navigation Properties

		public ClassificazioneArticoloFittizioMGKey CurrentKey
		{
			get
			{
				return (ClassificazioneArticoloFittizioMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion

		#region Methods

		#region Object Members
		
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj))
				return false;
			ClassificazioneArticoloFittizioMG cur= (ClassificazioneArticoloFittizioMG)obj;
			// Only IndFittizio is compared, so two rows with different Descr but the same
			// IndFittizio are equal once the base and extension checks pass.
			if (!object.Equals(this.IndFittizio, cur.IndFittizio))
				return false;
			if (!base.CustomEqualityEvaluationForAddedItems(cur))
				return false;
			var selfExtensible = this as ICanExtendEntityEquals<ClassificazioneArticoloFittizioMG>;
			return selfExtensible == null || selfExtensible.ExtendEquals(cur);
		}
		public override int GetHashCode()
		{
			// A byte's hash is its own numeric value, so IndFittizio 7 gives 7 before any
			// ExtendGetHashCode XOR.
			int hashcode=IndFittizio.GetHashCode();
			var selfExtensible = this as ICanExtendEntityEquals<ClassificazioneArticoloFittizioMG>;
			return selfExtensible == null? hashcode : hashcode ^ selfExtensible.ExtendGetHashCode();
		}
		public static bool operator ==(ClassificazioneArticoloFittizioMG obj, ClassificazioneArticoloFittizioMG other)
		{
			// The casts to object stop this operator from calling itself. Two nulls are equal, a
			// single null is not.
			return (object)obj == null? (object)other == null : obj.Equals(other);
		}
		public static bool operator !=(ClassificazioneArticoloFittizioMG obj, ClassificazioneArticoloFittizioMG other)
		{
			return !(obj==other);
		}
		#endregion
		#region Key Methods

		public override IEntityKey CreateKey()
		{
			return new ClassificazioneArticoloFittizioMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the key to the entity, so the key's IndFittizio reads and writes the entity's
			// property.
			return new ClassificazioneArticoloFittizioMGKey((ClassificazioneArticoloFittizioMG)currentEntity);
		}

		/// <summary>
		/// magazzino magazzino in:classificazioni articolo fittizie typed EntityKey
		/// </summary>
		[DataContract(IsReference=true)]
		public class ClassificazioneArticoloFittizioMGKey : BaseKey
		{
		
			public ClassificazioneArticoloFittizioMGKey()
				: base()
			{
			}
			
			public ClassificazioneArticoloFittizioMGKey(ClassificazioneArticoloFittizioMG currentEntity)
				: base(currentEntity)
			{
			}
			
			/// <summary>
			/// Used only while the key has no EntityOwner; otherwise the getter reads the entity's
			/// value.
			/// </summary>
			private byte _indFittizio;
			[DataMember]
			public byte IndFittizio
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ClassificazioneArticoloFittizioMG)this.EntityOwner).IndFittizio;
					else
						return _indFittizio;
				}
				set
				{
					// Stores the value locally, then writes it to the owning entity, which raises
					// that entity's change notifications when the value differs.
					this._indFittizio = value;
					if (this.EntityOwner != null)
					{
						((ClassificazioneArticoloFittizioMG)this.EntityOwner).IndFittizio = value;
					}
				}
			}
		}
		#endregion
		#endregion

		#region Informations

		public static class DatabaseInformations
		{
			public const string TableName = "MG6L_CLASSARTFITZ";
			public const string Descr = "MG6L_DESCR";
			public const string IndFittizio = "MG6L_INDFITTIZIO";
		}

		public static class Informations
		{
			public const string EntityName = "ClassificazioneArticoloFittizioMG";
			public const string EntitySetName = "ClassificazioneArticoloFittizioMGSet";
			public const string Descr = "Descr";
			public const string IndFittizio = "IndFittizio";
		}
		#endregion

		/// <summary>
		/// Runs once before first use, registering the
		/// ClassificazioneArticoloFittizioMG_Validations metadata with TypeDescriptor for this
		/// class.
		/// </summary>
		static ClassificazioneArticoloFittizioMG()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
               new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(ClassificazioneArticoloFittizioMG), typeof(ClassificazioneArticoloFittizioMG_Validations)), typeof(ClassificazioneArticoloFittizioMG));
		}
	}
}
