/*
 * Defines an entity for the MG56_SOTTOGRUPPI table whose identity is the combination of
 * CodFamMg53, CodGruppoMg55, CodSfamMg54, CodSgruppo and DittaCg18. Every settable property raises
 * OnPropertyChanging and OnPropertyChanged around a real change, and validation attributes also
 * come from SottoGruppoArticoliMG_Validations. Writing Descrsgruppo forwards the text to
 * DescrizioniLinguaMGHelper together with the DescrizioniLingua child set and the current Idprov
 * and IdEntityWithDescriptions. Equals and GetHashCode look only at the five key fields, plus the
 * base check, CustomEqualityEvaluationForAddedItems and an optional ICanExtendEntityEquals
 * extension. The nested key carries the same five fields and, when an EntityOwner is present,
 * delegates its reads and writes to that entity.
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
    [MetadataType(typeof(SottoGruppoArticoliMG_Validations))]
    [DataContract(IsReference = true)]
    public class SottoGruppoArticoliMG : 
        BaseEntity, IEntityWithTypedKey<SottoGruppoArticoliMG.SottoGruppoArticoliMGKey>
    {
        /// <summary>
        /// Property names as string constants. IdEntityWithDescriptions and DescrizioniLingua are
        /// listed here but have no matching column constant in DatabaseInformations.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "SottoGruppoArticoliMG";
            public const string EntitySetName = "SottoGruppoArticoliMGSet";
            public const string CodFamMg53 = "CodFamMg53";
            public const string CodGruppoMg55 = "CodGruppoMg55";
            public const string CodSfamMg54 = "CodSfamMg54";
            public const string CodSgruppo = "CodSgruppo";
            public const string Descrsgruppo = "Descrsgruppo";
            public const string DittaCg18 = "DittaCg18";
            public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Idprov = "Idprov";
            public const string DescrizioniLingua = "DescrizioniLingua";
        }

        /// <summary>
        /// Table and column names; each column constant has the same member name as the property it
        /// stores.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = "MG56_SOTTOGRUPPI";
            public const string CodFamMg53 = "MG56_CODFAM_MG53";
            public const string CodGruppoMg55 = "MG56_CODGRUPPO_MG55";
            public const string CodSfamMg54 = "MG56_CODSFAM_MG54";
            public const string CodSgruppo = "MG56_CODSGRUPPO";
            public const string Descrsgruppo = "MG56_DESCRSGRUPPO";
            public const string DittaCg18 = "MG56_DITTA_CG18";
            public const string IdmediaCg99 = "MG56_IDMEDIA_CG99";
            public const string Idprov = "MG56_IDPROV";
        }

        private string _codFamMg53;
        private string _codGruppoMg55;
        private string _codSfamMg54;
        private string _codSgruppo;
        private string _descrsgruppo;
        private Decimal _dittaCg18;
        private Int32? _idEntityWithDescriptions;
        private Decimal? _idmediaCg99;
        private Int32 _idprov;
        private DescrizioneLinguaMGSet _descrizioniLingua;
        
        /// <summary>
        /// Runs once, before the type is first used, and registers
        /// SottoGruppoArticoliMG_Validations with TypeDescriptor. Attribute lookups made through
        /// TypeDescriptor then also return the attributes declared on that metadata class.
        /// </summary>
        static SottoGruppoArticoliMG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SottoGruppoArticoliMG), typeof(SottoGruppoArticoliMG_Validations)), typeof(SottoGruppoArticoliMG));
        }

        /// <summary>
        /// Invoked from the Descrsgruppo setter after the new text is stored. Idprov and
        /// IdEntityWithDescriptions are read at this moment and passed by value, so a later change
        /// to Idprov does not reach descriptions already written through this call.
        /// </summary>
        private void PostSet_Descrsgruppo(string value)
        {
            DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
        }

        /// <summary>
        /// The backing field is written directly, bypassing the private setter and its events. The
        /// DescrizioniLingua assignment uses the internal setter while the field is still null, so
        /// RemoveChildrenCollection is skipped and the new set goes to AddChildrenCollection.
        /// </summary>
        public SottoGruppoArticoliMG()
        {
            _idEntityWithDescriptions = 1022;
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
                // An equal value leaves the field untouched and raises no events. Every setter in
                // this class follows the same guard, and object.Equals treats two nulls as equal.
                if (!object.Equals(value, _codFamMg53))
                {
                    OnPropertyChanging("CodFamMg53");
                    this._codFamMg53 = value;
                    OnPropertyChanged("CodFamMg53");
                }
            }
        }

        [MaxTextLength(4)]
        [Mandatory()]
        [DataMember()]
        public string CodGruppoMg55
        {
            get { return _codGruppoMg55; }
            set
            {
                if (!object.Equals(value, _codGruppoMg55))
                {
                    OnPropertyChanging("CodGruppoMg55");
                    this._codGruppoMg55 = value;
                    OnPropertyChanged("CodGruppoMg55");
                }
            }
        }

        [MaxTextLength(4)]
        [Mandatory()]
        [DataMember()]
        public string CodSfamMg54
        {
            get { return _codSfamMg54; }
            set
            {
                // Like the other codes, CodSfamMg54 is part of the key, so changing it changes the
                // results of Equals and GetHashCode. An instance already stored in a hash-based
                // collection is then looked up under a different hash.
                if (!object.Equals(value, _codSfamMg54))
                {
                    OnPropertyChanging("CodSfamMg54");
                    this._codSfamMg54 = value;
                    OnPropertyChanged("CodSfamMg54");
                }
            }
        }

        [MaxTextLength(4)]
        [Mandatory()]
        [DataMember()]
        public string CodSgruppo
        {
            get { return _codSgruppo; }
            set
            {
                if (!object.Equals(value, _codSgruppo))
                {
                    OnPropertyChanging("CodSgruppo");
                    this._codSgruppo = value;
                    OnPropertyChanged("CodSgruppo");
                }
            }
        }

        [Mandatory()]
        [MaxTextLength(30)]
        [DataMember()]
        public string Descrsgruppo
        {
            get { return _descrsgruppo; }
            set
            {
                if (!object.Equals(value, _descrsgruppo))
                {
                    OnPropertyChanging("Descrsgruppo");
                    this._descrsgruppo = value;
                    // The helper runs before OnPropertyChanged, so handlers of that event see
                    // DescrizioniLingua already updated with the new text.
                    PostSet_Descrsgruppo(value);
                    OnPropertyChanged("Descrsgruppo");
                }
            }
        }

        [Mandatory()]
        [WellFormedNumber(5, 0)]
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
            // 1022 without raising events.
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
        /// Typed view of the key held through IEntityWithKey. The cast requires that key to be a
        /// SottoGruppoArticoliMGKey.
        /// </summary>
        public SottoGruppoArticoliMGKey CurrentKey
        {
            get { return (SottoGruppoArticoliMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        [DataMember]
        [InternalMultipleRelation]
        public DescrizioneLinguaMGSet DescrizioniLingua
        {
            get 
            {
                // Creates and registers a set on first read when the field is null, as for an
                // instance built by DataContract deserialization, which does not run constructors.
                // Otherwise it returns the set created in the constructor or assigned later.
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
                    // The old set goes to RemoveChildrenCollection before the new one goes to
                    // AddChildrenCollection. Both calls sit between the changing and changed
                    // events.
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
            // The cast below is reached only after base.Equals has returned true. Descrsgruppo,
            // Idprov, IdmediaCg99 and DescrizioniLingua are not compared, so instances differing
            // only there count as equal when the remaining checks pass.
            if(!base.Equals(obj)) return false;
            SottoGruppoArticoliMG other = (SottoGruppoArticoliMG)obj;
            if (!object.Equals(this.CodFamMg53, other.CodFamMg53)) return false;
			if (!object.Equals(this.CodGruppoMg55, other.CodGruppoMg55)) return false;
			if (!object.Equals(this.CodSfamMg54, other.CodSfamMg54)) return false;
			if (!object.Equals(this.CodSgruppo, other.CodSgruppo)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			// After the key fields, CustomEqualityEvaluationForAddedItems must pass. Then, if this
			// class implements ICanExtendEntityEquals, ExtendEquals gives the result; otherwise
			// the answer is true.
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			ICanExtendEntityEquals<SottoGruppoArticoliMG> extended = this as ICanExtendEntityEquals<SottoGruppoArticoliMG>;
			if (extended == null) return true;
			return extended.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // Combines the five key fields with XOR, a null code contributing 0, so instances
            // equal by Equals get the same base hash. XOR ignores position and cancels pairs: with
            // CodFamMg53 and CodGruppoMg55 both "AB", their hashes cancel and the result depends
            // only on CodSfamMg54, CodSgruppo and DittaCg18.
            int ret = (this.CodFamMg53 == null? 0 : this.CodFamMg53.GetHashCode()) ^ (this.CodGruppoMg55 == null? 0 : this.CodGruppoMg55.GetHashCode()) ^ (this.CodSfamMg54 == null? 0 : this.CodSfamMg54.GetHashCode()) ^ (this.CodSgruppo == null? 0 : this.CodSgruppo.GetHashCode()) ^ this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<SottoGruppoArticoliMG> extended = this as ICanExtendEntityEquals<SottoGruppoArticoliMG>;
			// When the extension interface is implemented, its hash is XORed in as well, mirroring
			// ExtendEquals in Equals.
			if (extended == null) return ret;
			return ret ^ extended.ExtendGetHashCode();
        }

        public static bool operator ==(SottoGruppoArticoliMG obj, SottoGruppoArticoliMG other)
        {
            // Handles nulls without calling Equals on a null reference. null == null is true, null
            // == instance is false, and any other pair goes to Equals.
            return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other);
        }

        public static bool operator !=(SottoGruppoArticoliMG obj, SottoGruppoArticoliMG other)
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
            return new SottoGruppoArticoliMGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new SottoGruppoArticoliMGKey((SottoGruppoArticoliMG)currentEntity);
        }

        /// <summary>
        /// Mirrors the five fields that Equals and GetHashCode use.
        /// </summary>
        [DataContract(IsReference = true)]
        public class SottoGruppoArticoliMGKey : BaseKey
        {

            private string _codFamMg53;
            private string _codGruppoMg55;
            private string _codSfamMg54;
            private string _codSgruppo;
            private Decimal _dittaCg18;
			public SottoGruppoArticoliMGKey() { }
			
			public SottoGruppoArticoliMGKey(SottoGruppoArticoliMG currentEntity)
				: base(currentEntity)
			{
				
			}

            [DataMember()]
            public string CodFamMg53
            {
                get 
                {
                    // With an EntityOwner, the value comes from the entity, so the key tracks
                    // later edits made on the entity. Without one, the local field answers.
                    if(this.EntityOwner != null)
                    {
                        return ((SottoGruppoArticoliMG)this.EntityOwner).CodFamMg53;
                    }
                    else
                    {
                        return _codFamMg53;
                    }
                }
                set 
                {
                    // The local field is updated first and then copied to the owner. Edits made
                    // directly on the entity do not reach this field, so if EntityOwner later
                    // becomes null the getter returns the last value set through the key, not the
                    // entity's current one.
                    _codFamMg53 = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoGruppoArticoliMG)this.EntityOwner).CodFamMg53 = value;
                    }
                }
            }

            [DataMember()]
            public string CodGruppoMg55
            {
                get 
                {
                    if(this.EntityOwner != null)
                    {
                        return ((SottoGruppoArticoliMG)this.EntityOwner).CodGruppoMg55;
                    }
                    else
                    {
                        return _codGruppoMg55;
                    }
                }
                set 
                {
                    _codGruppoMg55 = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoGruppoArticoliMG)this.EntityOwner).CodGruppoMg55 = value;
                    }
                }
            }

            [DataMember()]
            public string CodSfamMg54
            {
                get 
                {
                    if(this.EntityOwner != null)
                    {
                        return ((SottoGruppoArticoliMG)this.EntityOwner).CodSfamMg54;
                    }
                    else
                    {
                        return _codSfamMg54;
                    }
                }
                set 
                {
                    _codSfamMg54 = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoGruppoArticoliMG)this.EntityOwner).CodSfamMg54 = value;
                    }
                }
            }

            [DataMember()]
            public string CodSgruppo
            {
                get 
                {
                    if(this.EntityOwner != null)
                    {
                        return ((SottoGruppoArticoliMG)this.EntityOwner).CodSgruppo;
                    }
                    else
                    {
                        return _codSgruppo;
                    }
                }
                set 
                {
                    _codSgruppo = value; 
                    if(this.EntityOwner != null)
                    {
                        ((SottoGruppoArticoliMG)this.EntityOwner).CodSgruppo = value;
                    }
                }
            }

            [DataMember()]
            public Decimal DittaCg18
            {
                get 
                {
                    // DittaCg18 follows the same pattern: it reads from the owner when present. A
                    // write both stores the value locally and calls the owner's setter, which
                    // raises events only for a changed value.
                    if(this.EntityOwner != null)
                    {
                        return ((SottoGruppoArticoliMG)this.EntityOwner).DittaCg18;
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
                        ((SottoGruppoArticoliMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
        }
    }


}
