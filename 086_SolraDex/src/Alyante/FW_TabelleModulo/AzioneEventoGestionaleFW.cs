/*
 * Represents a record with two class-name strings, Clsazione and Clsazionefinale, a byte flag
 * FlgEnabled, a byte IndStdpers and a decimal Id, with no relations to other entities. Every
 * property setter raises change notifications only when the value really changes. Identity rests
 * on Id alone unless the type also implements ICanExtendEntityEquals, and the nested key reads and
 * writes that Id through the owning entity once bound. The static constructor attaches the
 * validations metadata before the type is used.
 */
#region

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Crypting;
using SolraDex.AlyCE.DomainModel.Filtering;
using SolraDex.AlyCE.DomainModel.Lists;
using SolraDex.AlyCE.DomainModel.Mapping;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.DomainModel.Views;

#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
    #region Classe di dominio



    [DataContract(IsReference = true)]
    [MetadataType(typeof(AzioneEventoGestionaleFW_Validations))]
    public class AzioneEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<AzioneEventoGestionaleFW.AzioneEventoGestionaleFWKey>
    {

        /// <summary>
        /// Table and column names; every column constant has a same-named property entry in
        /// Informations.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "FW8U_REGAZIONI";
            public const string Clsazione = "FW8U_CLSAZIONE";
            public const string Clsazionefinale = "FW8U_CLSAZIONEFINALE";
            public const string FlgEnabled = "FW8U_FLGENABLED";
            public const string Id = "FW8U_ID";
            public const string IndStdpers = "FW8U_INDSTDPERS";
        }
        public static class Informations
        {
            public const string EntityName = "AzioneEventoGestionaleFW";
            public const string EntitySetName = "AzioneEventoGestionaleFWSet";
            public const string Clsazione = "Clsazione";
            public const string Clsazionefinale = "Clsazionefinale";
            public const string FlgEnabled = "FlgEnabled";
            public const string Id = "Id";
            public const string IndStdpers = "IndStdpers";
        }

        /// <summary>
        /// Registers the validations class as metadata for this type with TypeDescriptor, once per
        /// application domain, before the type's first use.
        /// </summary>
        static AzioneEventoGestionaleFW()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AzioneEventoGestionaleFW), typeof(AzioneEventoGestionaleFW_Validations)), typeof(AzioneEventoGestionaleFW));
        }



        public AzioneEventoGestionaleFW()
        {
        }





        private string _clsazione;

        [DataMember]
        [MaxTextLength(40)]
        public string Clsazione
        {
            get
            {
                return this._clsazione;
            }
            set
            {
                // object.Equals compares string contents, so assigning an equal string held in a
                // different instance raises no notifications, while switching between null and a
                // non-null string does.
                if (!object.Equals(value, this._clsazione))
                {
                    this.OnPropertyChanging("Clsazione");
                    // The setter stores any string, including null, without checking its length;
                    // the attributes above are not enforced here.
                    this._clsazione = value;
                    this.OnPropertyChanged("Clsazione");
                }
            }
        }



        private string _clsazionefinale;

        [DataMember]
        [MaxTextLength(40)]
        public string Clsazionefinale
        {
            get
            {
                return this._clsazionefinale;
            }
            set
            {
                // Same content comparison as Clsazione: only a different text, or a change to or
                // from null, raises the events.
                if (!object.Equals(value, this._clsazionefinale))
                {
                    this.OnPropertyChanging("Clsazionefinale");
                    this._clsazionefinale = value;
                    this.OnPropertyChanged("Clsazionefinale");
                }
            }
        }



        private byte _flgEnabled;

        [DataMember]
        [Flag]
        [Mandatory]
        public byte FlgEnabled
        {
            get
            {
                return this._flgEnabled;
            }
            set
            {
                // Any byte from 0 to 255 is accepted here; the setter does not restrict the value
                // to a flag range.
                if (!object.Equals(value, this._flgEnabled))
                {
                    this.OnPropertyChanging("FlgEnabled");
                    this._flgEnabled = value;
                    this.OnPropertyChanged("FlgEnabled");
                }
            }
        }



        private decimal _id;

        [DataMember]
        [Mandatory]
        [WellFormedNumber(18,0)]
        public decimal Id
        {
            get
            {
                return this._id;
            }
            set
            {
                // object.Equals on boxed decimals compares numeric value, so changing 5m to 5.0m
                // counts as no change and raises no events.
                if (!object.Equals(value, this._id))
                {
                    this.OnPropertyChanging("Id");
                    this._id = value;
                    this.OnPropertyChanged("Id");
                }
            }
        }



        private byte _indStdpers;

        [DataMember]
        [Mandatory]
        public byte IndStdpers
        {
            get
            {
                return this._indStdpers;
            }
            set
            {
                // No range check is made here; any byte value is stored.
                if (!object.Equals(value, this._indStdpers))
                {
                    this.OnPropertyChanging("IndStdpers");
                    this._indStdpers = value;
                    this.OnPropertyChanged("IndStdpers");
                }
            }
        }

        public AzioneEventoGestionaleFWKey CurrentKey
        {
            get
            {
                // The base key is downcast to the nested type; a key of another type throws
                // InvalidCastException.
                return (AzioneEventoGestionaleFWKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        public override bool Equals(object obj)
        {
            // Returns false at the first failing check: base.Equals, the Id comparison,
            // CustomEqualityEvaluationForAddedItems, and ExtendEquals when the extension interface
            // is implemented.
            if (!base.Equals(obj))
            {
                return false;
            }
            AzioneEventoGestionaleFW other = (AzioneEventoGestionaleFW)obj;
            // Decimal equality ignores scale, so entities with Id 5m and 5.0m pass this check.
            if (!object.Equals(this.Id, other.Id))
            {
                return false;
            }
            if (!base.CustomEqualityEvaluationForAddedItems(other))
            {
                return false;
            }
            var explicitEquals = this as ICanExtendEntityEquals<AzioneEventoGestionaleFW>;
            if (explicitEquals == null)
            {
                return true;
            }
            else
            {
                return explicitEquals.ExtendEquals(other);
            }

        }

        public override int GetHashCode()
        {
            // decimal.GetHashCode agrees with decimal equality, so Id 5m and 5.0m give the same
            // hash, keeping this consistent with Equals; ExtendGetHashCode is XORed in only when
            // the extension is present.
            int hashCode = this.Id.GetHashCode();
            var explicitEquals = this as ICanExtendEntityEquals<AzioneEventoGestionaleFW>;
            if (explicitEquals == null)
            {
                return hashCode;
            }
            else
            {
                return hashCode ^ explicitEquals.ExtendGetHashCode();
            }

        }

        public static bool operator ==(AzioneEventoGestionaleFW obj, AzioneEventoGestionaleFW other)
        {
            // Reference checks through object avoid recursion; a null left side equals only a null
            // right side, otherwise Equals decides.
            if (((object)obj == null))
            {
                return ((object)other == null);
            }
            return obj.Equals(other);
        }

        public static bool operator !=(AzioneEventoGestionaleFW obj, AzioneEventoGestionaleFW other)
        {
            return !(obj == other);
        }


        public override IEntityKey CreateKey()
        {
            return new AzioneEventoGestionaleFWKey();
        }

        /// <summary>
        /// The overload with an entity passes it to the BaseKey constructor and throws on the cast
        /// if it is another type; the parameterless one yields an unbound key.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new AzioneEventoGestionaleFWKey((AzioneEventoGestionaleFW)currentEntity);
        }

        #region Chiave di accesso
        [DataContract(IsReference = true)]
        public class AzioneEventoGestionaleFWKey : BaseKey
        {
            public AzioneEventoGestionaleFWKey()
            {
            }

            public AzioneEventoGestionaleFWKey(AzioneEventoGestionaleFW currentEntity)
                :
                base(currentEntity)
            {
            }


            private decimal _id;
            [DataMember]
            public decimal Id
            {
                get
                {
                    // A bound key always reports the owner's current Id, so its own field only
                    // matters while EntityOwner is null.
                    if (EntityOwner != null)
                    {
                        return ((AzioneEventoGestionaleFW)EntityOwner).Id;
                    }
                    return this._id;
                }
                set
                {
                    // The local field is updated first, and then, when bound, the owner's Id too:
                    // setting 12 on a bound key gives the entity Id 12 and raises its
                    // notifications.
                    this._id = value;
                    if (EntityOwner != null)
                    {
                        ((AzioneEventoGestionaleFW)EntityOwner).Id = value;
                    }
                }
            }

        }
        #endregion
    }
    #endregion
}
