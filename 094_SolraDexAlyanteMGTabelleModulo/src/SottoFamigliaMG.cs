/*
 * Defines an entity for the MG54_SOTTOFAM table whose identity is the combination of CodFamMg53,
 * CodSfam and DittaCg18. Every settable property raises change notification, and validation
 * attributes also come from a companion metadata type. Setting Descrsfam pushes the new text into
 * the DescrizioniLingua child set through DescrizioniLinguaMGHelper, using the current Idprov and
 * IdEntityWithDescriptions. Equality and hashing use only the three key fields plus the base check
 * and an optional extension. The nested key type mirrors those three fields and, once it has an
 * EntityOwner, reads and writes through to that entity instead of its own fields.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Dal;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [MetadataType(typeof(SottoFamigliaMG_Validations))]
    [DataContract(IsReference = true)]
    public class SottoFamigliaMG : 
        BaseEntity, IEntityWithTypedKey<SottoFamigliaMG.SottoFamigliaMGKey>
    {
        /// <summary>
        /// Property names as strings, for code that refers to members by name.
        /// IdEntityWithDescriptions and DescrizioniLingua appear here but have no entry in
        /// DatabaseInformations.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "SottoFamigliaMG";
            public const string EntitySetName = "SottoFamigliaMGSet";
            public const string CodFamMg53 = "CodFamMg53";
            public const string CodSfam = "CodSfam";
            public const string Descrsfam = "Descrsfam";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }

        /// <summary>
        /// Table and column names for each stored property; each column constant has the same
        /// member name as its entry in Informations.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG54_SOTTOFAM";
            public const string CodFamMg53 = "MG54_CODFAM_MG53";
            public const string CodSfam = "MG54_CODSFAM";
            public const string Descrsfam = "MG54_DESCRSFAM";
            public const string DittaCg18 = "MG54_DITTA_CG18";
            public const string IdmediaCg99 = "MG54_IDMEDIA_CG99";
            public const string Idprov = "MG54_IDPROV";
        }

        private string _codFamMg53;
        private string _codSfam;
        private string _descrsfam;
        private Decimal _dittaCg18;
        private Int32? _idEntityWithDescriptions;
        private Decimal? _idmediaCg99;
        private Int32 _idprov;
        private DescrizioneLinguaMGSet _descrizioniLingua;
        
        /// <summary>
        /// Registers SottoFamigliaMG_Validations as a metadata source with TypeDescriptor, so
        /// attribute lookups made through TypeDescriptor also see the attributes declared there. It
        /// runs once per type, before the type is first used.
        /// </summary>
        static SottoFamigliaMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SottoFamigliaMG), typeof(SottoFamigliaMG_Validations)), typeof(SottoFamigliaMG));
        }

        /// <summary>
        /// Called from the Descrsfam setter after the field is written. Idprov and
        /// IdEntityWithDescriptions are read at that moment and passed by value, so changing Idprov
        /// afterwards does not revisit descriptions already written.
        /// </summary>
        private void PostSet_Descrsfam(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }

        /// <summary>
        /// The field is written directly instead of through the private setter, so no change events
        /// are raised during construction. The DescrizioniLingua assignment goes through the
        /// internal setter while the field is still null, so RemoveChildrenCollection is skipped
        /// and the new set goes to AddChildrenCollection.
        /// </summary>
        public SottoFamigliaMG()
        {
            _idEntityWithDescriptions = 1020;
            DescrizioniLingua = new DescrizioneLinguaMGSet(this);
        }
    

        [MaxTextLength(4)]
        [Mandatory()]
        [DataMember()]
        public string CodFamMg53
        {
            get { return _codFamMg53; }
            set
            {
                // Assigning an equal value is a no-op, and neither OnPropertyChanging nor
                // OnPropertyChanged fires. Every setter in this class uses the same guard, and
                // object.Equals treats two nulls as equal.
                if (!object.Equals(value, _codFamMg53))
                {
                    OnPropertyChanging("CodFamMg53");
                    this._codFamMg53 = value;
                    OnPropertyChanged("CodFamMg53");
                }
            }
        }

        [Mandatory()]
        [MaxTextLength(4)]
        [DataMember()]
        public string CodSfam
        {
            get { return _codSfam; }
            set
            {
                if (!object.Equals(value, _codSfam))
                {
                    OnPropertyChanging("CodSfam");
                    this._codSfam = value;
                    OnPropertyChanged("CodSfam");
                }
            }
        }

        [MaxTextLength(30)]
        [Mandatory()]
        [DataMember()]
        public string Descrsfam
        {
            get { return _descrsfam; }
            set
            {
                if (!object.Equals(value, _descrsfam))
                {
                    OnPropertyChanging("Descrsfam");
                    this._descrsfam = value;
                    // The description set is updated before OnPropertyChanged, so handlers of that
                    // event already see DescrizioniLingua in step with the new text.
                    PostSet_Descrsfam(value);
                    OnPropertyChanged("Descrsfam");
                }
            }
        }

        [WellFormedNumber(5, 0)]
        [Mandatory()]
        [DataMember()]
        public Decimal DittaCg18
        {
            get { return _dittaCg18; }
            set
            {
                if (!object.Equals(value, _dittaCg18))
                {
                    OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
            }
        }

        [DataMember]
        public Int32? IdEntityWithDescriptions
        {
            get { return _idEntityWithDescriptions; }
            // Private, so only code in this class can assign it. The constructor sets its field to
            // 1020 without raising events.
            private set
            {
                if (!object.Equals(value, _idEntityWithDescriptions))
                {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    this._idEntityWithDescriptions = value;
                    OnPropertyChanged("IdEntityWithDescriptions");
                }
            }
        } 


        [WellFormedNumber(12, 0)]
        [DataMember()]
        public Decimal? IdmediaCg99
        {
            get { return _idmediaCg99; }
            set
            {
                if (!object.Equals(value, _idmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
                }
            }
        }

        [Mandatory()]
        [WellFormedNumber(10, 0)]
        [DataMember()]
        public Int32 Idprov
        {
            get { return _idprov; }
            set
            {
                if (!object.Equals(value, _idprov))
                {
                    OnPropertyChanging("Idprov");
                    this._idprov = value;
                    OnPropertyChanged("Idprov");
                }
            }
        }


        /// <summary>
        /// Casts the untyped key exposed through IEntityWithKey to the nested key type.
        /// </summary>
        public SottoFamigliaMGKey CurrentKey
        {
            get { return (SottoFamigliaMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get 
            {
                // Lazily creates and registers a set when the field is null. This happens, for
                // example, for an instance built by DataContract deserialization, which does not
                // run constructors.
                if (_descrizioniLingua == null)
                {
                    _descrizioniLingua = new DescrizioneLinguaMGSet(this);
                    this.AddChildrenCollection(_descrizioniLingua);
                }
                return _descrizioniLingua; 
            }
            internal set
            {
                if (!object.Equals(value, _descrizioniLingua))
                {
                    OnPropertyChanging("DescrizioniLingua");
                    // The replaced set is passed to RemoveChildrenCollection before the new one
                    // goes to AddChildrenCollection. Both calls happen between the changing and
                    // changed events.
                    if (_descrizioniLingua != null)
                    {
                        this.RemoveChildrenCollection(_descrizioniLingua);
                    }
                    this._descrizioniLingua = value;
                    this.AddChildrenCollection(_descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }

        public override bool Equals(object obj)
        {
            // The cast below is reached only after base.Equals has returned true. Only the three
            // key fields are compared, so instances that differ only in Descrsfam, Idprov or
            // IdmediaCg99 count as equal when the remaining checks pass.
            if(!base.Equals(obj)) return false;
            SottoFamigliaMG other = (SottoFamigliaMG)obj;
            if (!object.Equals(this.CodFamMg53, other.CodFamMg53)) return false;
			if (!object.Equals(this.CodSfam, other.CodSfam)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			// After the key fields, CustomEqualityEvaluationForAddedItems must pass. Then, if this
			// class also implements ICanExtendEntityEquals, ExtendEquals gives the result;
			// otherwise the answer is true.
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			ICanExtendEntityEquals<SottoFamigliaMG> extended = this as ICanExtendEntityEquals<SottoFamigliaMG>;
			if (extended == null) return true;
			return extended.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // XORs the hashes of the fields Equals compares, with a null string counting as 0. XOR
            // ignores order: CodFamMg53 "A" with CodSfam "B" hashes the same as "B" with "A". When
            // the two codes are equal, their hashes cancel, leaving only DittaCg18's hash.
            int ret = (this.CodFamMg53 == null? 0 : this.CodFamMg53.GetHashCode()) ^ (this.CodSfam == null? 0 : this.CodSfam.GetHashCode()) ^ this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<SottoFamigliaMG> extended = this as ICanExtendEntityEquals<SottoFamigliaMG>;
			if (extended == null) return ret;
			return ret ^ extended.ExtendGetHashCode();
        }

        public static bool operator ==(SottoFamigliaMG obj, SottoFamigliaMG other)
        {
            // Null-safe. Two nulls are equal, a null left side against a non-null right side is
            // unequal, and any other pair goes to Equals.
            return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other);
        }

        public static bool operator !=(SottoFamigliaMG obj, SottoFamigliaMG other)
        {
            return !(obj == other);
        }

        /// <summary>
        /// CreateKey() builds a key without passing an entity. CreateKey(IEntity) hands the entity
        /// to BaseKey, and its cast throws InvalidCastException for a non-null entity of another
        /// type.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new SottoFamigliaMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new SottoFamigliaMGKey((SottoFamigliaMG)currentEntity);
        }

        /// <summary>
        /// Holds the same three fields that Equals and GetHashCode use.
        /// </summary>
        [DataContract(IsReference = true)]
        public class SottoFamigliaMGKey : BaseKey
        {

            private string _codFamMg53;
            private string _codSfam;
            private Decimal _dittaCg18;
			public SottoFamigliaMGKey() { }
			
			public SottoFamigliaMGKey(SottoFamigliaMG currentEntity)
				: base(currentEntity)
			{
				
			}

            [DataMember()]
            public string CodFamMg53
            {
                get 
                {
                    // With an EntityOwner, the key returns the entity's live value, so it follows
                    // later edits to the entity. The local field is used only when there is no
                    // owner.
                    if(this.EntityOwner != null)
                    {
                        return ((SottoFamigliaMG)this.EntityOwner).CodFamMg53;
                    }
                    else
                    {
                        return _codFamMg53;
                    }
                }
                set 
                {
                    // The local field is always written first, then the value is forwarded to the
                    // owner. The owner's setter raises change events only if the value differs.
                    _codFamMg53 = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoFamigliaMG)this.EntityOwner).CodFamMg53 = value;
                    }
                }
            }

            [DataMember()]
            public string CodSfam
            {
                get 
                {
                    if(this.EntityOwner != null)
                    {
                        return ((SottoFamigliaMG)this.EntityOwner).CodSfam;
                    }
                    else
                    {
                        return _codSfam;
                    }
                }
                set 
                {
                    _codSfam = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoFamigliaMG)this.EntityOwner).CodSfam = value;
                    }
                }
            }

            [DataMember()]
            public Decimal DittaCg18
            {
                get 
                {
                    if(this.EntityOwner != null)
                    {
                        return ((SottoFamigliaMG)this.EntityOwner).DittaCg18;
                    }
                    else
                    {
                        return _dittaCg18;
                    }
                }
                set 
                {
                    _dittaCg18 = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoFamigliaMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
        }
    }


}
