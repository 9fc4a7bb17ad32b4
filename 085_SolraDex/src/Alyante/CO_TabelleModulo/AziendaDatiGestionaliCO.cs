using System;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    /// <summary>
    /// IsReference makes the serializer write each instance once and refer back to it afterwards. A
    /// shared instance, such as the Parent company, is therefore not duplicated in the serialized
    /// graph.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(AziendaDatiGestionaliCO_Validations))]
    public class AziendaDatiGestionaliCO : BaseEntity, IAziendaDatiGestionaliContract, IEntityWithTypedKey<AziendaDatiGestionaliCO.AziendaDatiGestionaliCOKey>
    {

        #region    Constructor
        static AziendaDatiGestionaliCO()
        {
            // Runs once, before the type is first used. It registers a description provider so
            // that TypeDescriptor, and the DataAnnotations validation that reads attributes
            // through it, sees the attributes declared on AziendaDatiGestionaliCO_Validations as
            // if they were on this class. TypeDescriptor does not pick up the MetadataType
            // attribute on its own.
            TypeDescriptor.AddProviderTransparent(
                   new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AziendaDatiGestionaliCO), typeof(AziendaDatiGestionaliCO_Validations)),
                   typeof(AziendaDatiGestionaliCO));

        }

        #endregion


        #region    Properties

        /// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(4)]
           
                public string Alqcor1Cg28 {
            get { return _alqcor1Cg28; }
            set {
                  // Object.Equals boxes both values and compares them, so assigning the current
                  // value raises no events. Changing is raised before the field is written and
                  // Changed after it, so a Changing handler still reads the old value. Strings
                  // compare ordinally and case-sensitively: replacing "ab" with "AB" counts as a
                  // change.
                  if (!Object.Equals(value,_alqcor1Cg28)) {
                      OnPropertyChanging("Alqcor1Cg28");
                      _alqcor1Cg28  = value;
                      OnPropertyChanged("Alqcor1Cg28");
                  }
            }
        }
        private string _alqcor1Cg28;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(4)]
           
                public string Alqcor2Cg28 {
            get { return _alqcor2Cg28; }
            set {
                  // The setter accepts text of any length. The MaxTextLength limit is not applied
                  // when the value is assigned.
                  if (!Object.Equals(value,_alqcor2Cg28)) {
                      OnPropertyChanging("Alqcor2Cg28");
                      _alqcor2Cg28  = value;
                      OnPropertyChanged("Alqcor2Cg28");
                  }
            }
        }
        private string _alqcor2Cg28;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(4)]
           
                public string Alqcor3Cg28 {
            get { return _alqcor3Cg28; }
            set {
                  // Null and a non-null string always differ, so clearing a set value raises both
                  // events.
                  if (!Object.Equals(value,_alqcor3Cg28)) {
                      OnPropertyChanging("Alqcor3Cg28");
                      _alqcor3Cg28  = value;
                      OnPropertyChanged("Alqcor3Cg28");
                  }
            }
        }
        private string _alqcor3Cg28;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(4)]
           
                public string Alqcor4Cg28 {
            get { return _alqcor4Cg28; }
            set {
                  // The four Alqcor values are stored independently, and this setter does not
                  // compare them with each other.
                  if (!Object.Equals(value,_alqcor4Cg28)) {
                      OnPropertyChanging("Alqcor4Cg28");
                      _alqcor4Cg28  = value;
                      OnPropertyChanged("Alqcor4Cg28");
                  }
            }
        }
        private string _alqcor4Cg28;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(4,0)]
          
                public Nullable<decimal> AnnodiffcambioCg19 {
            get { return _annodiffcambioCg19; }
            set {
                  // Nullable decimals compare by numeric value once both are present. Assigning
                  // 5.0m over 5m is not a change, so the old scale stays stored. Null over a
                  // number, or a number over null, is a change.
                  if (!Object.Equals(value,_annodiffcambioCg19)) {
                      OnPropertyChanging("AnnodiffcambioCg19");
                      _annodiffcambioCg19  = value;
                      OnPropertyChanged("AnnodiffcambioCg19");
                  }
            }
        }
        private Nullable<decimal> _annodiffcambioCg19;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public short Art62ggdep {
            get { return _art62ggdep; }
            set {
                  // A short holds 0 on a new record, so assigning 0 before any other value raises
                  // no events.
                  if (!Object.Equals(value,_art62ggdep)) {
                      OnPropertyChanging("Art62ggdep");
                      _art62ggdep  = value;
                      OnPropertyChanged("Art62ggdep");
                  }
            }
        }
        private short _art62ggdep;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public short Art62ggndep {
            get { return _art62ggndep; }
            set {
                  // Any short is accepted, negative values included. No check against Art62ggdep
                  // is made here.
                  if (!Object.Equals(value,_art62ggndep)) {
                      OnPropertyChanging("Art62ggndep");
                      _art62ggndep  = value;
                      OnPropertyChanged("Art62ggndep");
                  }
            }
        }
        private short _art62ggndep;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(2,0)]
          
                public Nullable<decimal> CodiceCg21 {
            get { return _codiceCg21; }
            set {
                  // The number format from WellFormedNumber is not applied by the setter, so
                  // values outside it are stored as given.
                  if (!Object.Equals(value,_codiceCg21)) {
                      OnPropertyChanging("CodiceCg21");
                      _codiceCg21  = value;
                      OnPropertyChanged("CodiceCg21");
                  }
            }
        }
        private Nullable<decimal> _codiceCg21;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(4)]
           
                public string CodiceCg28 {
            get { return _codiceCg28; }
            set {
                  // Stored exactly as assigned, with no trimming or padding.
                  if (!Object.Equals(value,_codiceCg28)) {
                      OnPropertyChanging("CodiceCg28");
                      _codiceCg28  = value;
                      OnPropertyChanged("CodiceCg28");
                  }
            }
        }
        private string _codiceCg28;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(4,0)]
          
                public Nullable<decimal> CodiceCg77 {
            get { return _codiceCg77; }
            set {
                  if (!Object.Equals(value,_codiceCg77)) {
                      OnPropertyChanging("CodiceCg77");
                      _codiceCg77  = value;
                      OnPropertyChanged("CodiceCg77");
                  }
            }
        }
        private Nullable<decimal> _codiceCg77;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(3,0)]
          
                public Nullable<decimal> CodicePc01 {
            get { return _codicePc01; }
            set {
                  // Null is kept as null and reaches the contract that way.
                  if (!Object.Equals(value,_codicePc01)) {
                      OnPropertyChanging("CodicePc01");
                      _codicePc01  = value;
                      OnPropertyChanged("CodicePc01");
                  }
            }
        }
        private Nullable<decimal> _codicePc01;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
                public Nullable<DateTime> Datainisez {
            get { return _datainisez; }
            set {
                  // DateTime equality compares ticks and ignores Kind. Assigning the same instant
                  // with another Kind raises nothing, and the old Kind stays stored.
                  if (!Object.Equals(value,_datainisez)) {
                      OnPropertyChanging("Datainisez");
                      _datainisez  = value;
                      OnPropertyChanged("Datainisez");
                  }
            }
        }
        private Nullable<DateTime> _datainisez;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
                public Nullable<DateTime> Datainplafond {
            get { return _datainplafond; }
            set {
                  // The time of day is part of the comparison, so the same day at another hour
                  // counts as a change.
                  if (!Object.Equals(value,_datainplafond)) {
                      OnPropertyChanging("Datainplafond");
                      _datainplafond  = value;
                      OnPropertyChanged("Datainplafond");
                  }
            }
        }
        private Nullable<DateTime> _datainplafond;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(5,0)]
        internal decimal DittaCg18 {
            get { 
            // While a parent company is attached, the number is read live from its Ditta on every
            // get and never from the field. The cast unboxes, so the parent must return a boxed
            // decimal. Otherwise the get throws InvalidCastException, or NullReferenceException if
            // it returns null.
            if (Parent != null){
                return (decimal)(Parent.GetPropertyValue("Ditta")); 
        }else{return _dittaCg18;}
        }
            // Private: only Parent's setter and the nested key class assign it. The nested class
            // can reach private members of its enclosing type.
            private set {
                  // Events and the key update happen only for a real change on a record without a
                  // parent. While a parent is attached the getter reports the parent's Ditta. The
                  // field is then written silently below and only matters as the value kept once
                  // Parent is cleared.
                  if (!Object.Equals(value,_dittaCg18) && Parent == null) {
                      OnPropertyChanging("DittaCg18");
                      _dittaCg18  = value;
                          // The field is written before the key on purpose. When the key belongs
                          // to this entity, its setter pushes the value back into this property.
                          // By then _dittaCg18 already equals that value, so the nested call drops
                          // into the else branch and returns. If these two lines were swapped,
                          // each nested call would still see the old field, enter this block again
                          // and recurse until the stack overflows.
                          CurrentKey.DittaCg18 = value;
                      OnPropertyChanged("DittaCg18");
                  }else{
                  // Reached when a parent is attached, and also for an unchanged value without
                  // one. The second case is how the key's write-back ends.
                  _dittaCg18 = value;
                  }
            }
        }
        private decimal _dittaCg18;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAcqintra {
            get { return _flgAcqintra; }
            set {
                  // A byte, so any value from 0 to 255 is stored. The setter does not limit it to
                  // two states.
                  if (!Object.Equals(value,_flgAcqintra)) {
                      OnPropertyChanging("FlgAcqintra");
                      _flgAcqintra  = value;
                      OnPropertyChanged("FlgAcqintra");
                  }
            }
        }
        private byte _flgAcqintra;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAdegcamb {
            get { return _flgAdegcamb; }
            set {
                  if (!Object.Equals(value,_flgAdegcamb)) {
                      OnPropertyChanging("FlgAdegcamb");
                      _flgAdegcamb  = value;
                      OnPropertyChanged("FlgAdegcamb");
                  }
            }
        }
        private byte _flgAdegcamb;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAgviag {
            get { return _flgAgviag; }
            set {
                  if (!Object.Equals(value,_flgAgviag)) {
                      OnPropertyChanging("FlgAgviag");
                      _flgAgviag  = value;
                      OnPropertyChanged("FlgAgviag");
                  }
            }
        }
        private byte _flgAgviag;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAmmciv {
            get { return _flgAmmciv; }
            set {
                  if (!Object.Equals(value,_flgAmmciv)) {
                      OnPropertyChanging("FlgAmmciv");
                      _flgAmmciv  = value;
                      OnPropertyChanged("FlgAmmciv");
                  }
            }
        }
        private byte _flgAmmciv;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgArt62 {
            get { return _flgArt62; }
            set {
                  if (!Object.Equals(value,_flgArt62)) {
                      OnPropertyChanging("FlgArt62");
                      _flgArt62  = value;
                      OnPropertyChanged("FlgArt62");
                  }
            }
        }
        private byte _flgArt62;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgArtig {
            get { return _flgArtig; }
            set {
                  if (!Object.Equals(value,_flgArtig)) {
                      OnPropertyChanging("FlgArtig");
                      _flgArtig  = value;
                      OnPropertyChanged("FlgArtig");
                  }
            }
        }
        private byte _flgArtig;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAsscesp {
            get { return _flgAsscesp; }
            set {
                  if (!Object.Equals(value,_flgAsscesp)) {
                      OnPropertyChanging("FlgAsscesp");
                      _flgAsscesp  = value;
                      OnPropertyChanged("FlgAsscesp");
                  }
            }
        }
        private byte _flgAsscesp;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAsscorr {
            get { return _flgAsscorr; }
            set {
                  if (!Object.Equals(value,_flgAsscorr)) {
                      OnPropertyChanging("FlgAsscorr");
                      _flgAsscorr  = value;
                      OnPropertyChanged("FlgAsscorr");
                  }
            }
        }
        private byte _flgAsscorr;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAsscron {
            get { return _flgAsscron; }
            set {
                  if (!Object.Equals(value,_flgAsscron)) {
                      OnPropertyChanging("FlgAsscron");
                      _flgAsscron  = value;
                      OnPropertyChanged("FlgAsscron");
                  }
            }
        }
        private byte _flgAsscron;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssgior {
            get { return _flgAssgior; }
            set {
                  if (!Object.Equals(value,_flgAssgior)) {
                      OnPropertyChanging("FlgAssgior");
                      _flgAssgior  = value;
                      OnPropertyChanged("FlgAssgior");
                  }
            }
        }
        private byte _flgAssgior;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssincassi {
            get { return _flgAssincassi; }
            set {
                  if (!Object.Equals(value,_flgAssincassi)) {
                      OnPropertyChanging("FlgAssincassi");
                      _flgAssincassi  = value;
                      OnPropertyChanged("FlgAssincassi");
                  }
            }
        }
        private byte _flgAssincassi;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssinv {
            get { return _flgAssinv; }
            set {
                  if (!Object.Equals(value,_flgAssinv)) {
                      OnPropertyChanging("FlgAssinv");
                      _flgAssinv  = value;
                      OnPropertyChanged("FlgAssinv");
                  }
            }
        }
        private byte _flgAssinv;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssivariep {
            get { return _flgAssivariep; }
            set {
                  if (!Object.Equals(value,_flgAssivariep)) {
                      OnPropertyChanging("FlgAssivariep");
                      _flgAssivariep  = value;
                      OnPropertyChanged("FlgAssivariep");
                  }
            }
        }
        private byte _flgAssivariep;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssregiva {
            get { return _flgAssregiva; }
            set {
                  if (!Object.Equals(value,_flgAssregiva)) {
                      OnPropertyChanging("FlgAssregiva");
                      _flgAssregiva  = value;
                      OnPropertyChanged("FlgAssregiva");
                  }
            }
        }
        private byte _flgAssregiva;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgAssregivabu {
            get { return _flgAssregivabu; }
            set {
                  if (!Object.Equals(value,_flgAssregivabu)) {
                      OnPropertyChanging("FlgAssregivabu");
                      _flgAssregivabu  = value;
                      OnPropertyChanged("FlgAssregivabu");
                  }
            }
        }
        private byte _flgAssregivabu;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgCespiti {
            get { return _flgCespiti; }
            set {
                  if (!Object.Equals(value,_flgCespiti)) {
                      OnPropertyChanging("FlgCespiti");
                      _flgCespiti  = value;
                      OnPropertyChanged("FlgCespiti");
                  }
            }
        }
        private byte _flgCespiti;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgChiuefor {
            get { return _flgChiuefor; }
            set {
                  if (!Object.Equals(value,_flgChiuefor)) {
                      OnPropertyChanging("FlgChiuefor");
                      _flgChiuefor  = value;
                      OnPropertyChanged("FlgChiuefor");
                  }
            }
        }
        private byte _flgChiuefor;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoContabilitaAnaliticaCO")]
        [Mandatory()]
          
                public byte FlgConind {
            get { return _flgConind; }
            set {
                  // The range named TipoContabilitaAnaliticaCO is not checked here. Any byte is
                  // stored and reaches the contract widened to int.
                  if (!Object.Equals(value,_flgConind)) {
                      OnPropertyChanging("FlgConind");
                      _flgConind  = value;
                      OnPropertyChanged("FlgConind");
                  }
            }
        }
        private byte _flgConind;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgContabcassa {
            get { return _flgContabcassa; }
            set {
                  if (!Object.Equals(value,_flgContabcassa)) {
                      OnPropertyChanging("FlgContabcassa");
                      _flgContabcassa  = value;
                      OnPropertyChanged("FlgContabcassa");
                  }
            }
        }
        private byte _flgContabcassa;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgCredivaaccf24 {
            get { return _flgCredivaaccf24; }
            set {
                  if (!Object.Equals(value,_flgCredivaaccf24)) {
                      OnPropertyChanging("FlgCredivaaccf24");
                      _flgCredivaaccf24  = value;
                      OnPropertyChanged("FlgCredivaaccf24");
                  }
            }
        }
        private byte _flgCredivaaccf24;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal FlgDescrmovpers {
            get { return _flgDescrmovpers; }
            set {
                  // A decimal, so 1m and 1.0m compare equal and switching between them raises
                  // nothing. The setter also accepts fractional values such as 0.5m.
                  if (!Object.Equals(value,_flgDescrmovpers)) {
                      OnPropertyChanging("FlgDescrmovpers");
                      _flgDescrmovpers  = value;
                      OnPropertyChanged("FlgDescrmovpers");
                  }
            }
        }
        private decimal _flgDescrmovpers;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal FlgDivisioni {
            get { return _flgDivisioni; }
            set {
                  if (!Object.Equals(value,_flgDivisioni)) {
                      OnPropertyChanging("FlgDivisioni");
                      _flgDivisioni  = value;
                      OnPropertyChanged("FlgDivisioni");
                  }
            }
        }
        private decimal _flgDivisioni;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgEccli {
            get { return _flgEccli; }
            set {
                  if (!Object.Equals(value,_flgEccli)) {
                      OnPropertyChanging("FlgEccli");
                      _flgEccli  = value;
                      OnPropertyChanged("FlgEccli");
                  }
            }
        }
        private byte _flgEccli;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgEcfor {
            get { return _flgEcfor; }
            set {
                  if (!Object.Equals(value,_flgEcfor)) {
                      OnPropertyChanging("FlgEcfor");
                      _flgEcfor  = value;
                      OnPropertyChanged("FlgEcfor");
                  }
            }
        }
        private byte _flgEcfor;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgEcinval {
            get { return _flgEcinval; }
            set {
                  if (!Object.Equals(value,_flgEcinval)) {
                      OnPropertyChanging("FlgEcinval");
                      _flgEcinval  = value;
                      OnPropertyChanged("FlgEcinval");
                  }
            }
        }
        private byte _flgEcinval;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgGesbenz {
            get { return _flgGesbenz; }
            set {
                  if (!Object.Equals(value,_flgGesbenz)) {
                      OnPropertyChanging("FlgGesbenz");
                      _flgGesbenz  = value;
                      OnPropertyChanged("FlgGesbenz");
                  }
            }
        }
        private byte _flgGesbenz;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal FlgGrandedistrib {
            get { return _flgGrandedistrib; }
            set {
                  if (!Object.Equals(value,_flgGrandedistrib)) {
                      OnPropertyChanging("FlgGrandedistrib");
                      _flgGrandedistrib  = value;
                      OnPropertyChanged("FlgGrandedistrib");
                  }
            }
        }
        private decimal _flgGrandedistrib;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgIntboll {
            get { return _flgIntboll; }
            set {
                  if (!Object.Equals(value,_flgIntboll)) {
                      OnPropertyChanging("FlgIntboll");
                      _flgIntboll  = value;
                      OnPropertyChanged("FlgIntboll");
                  }
            }
        }
        private byte _flgIntboll;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgIntercompany {
            get { return _flgIntercompany; }
            set {
                  if (!Object.Equals(value,_flgIntercompany)) {
                      OnPropertyChanging("FlgIntercompany");
                      _flgIntercompany  = value;
                      OnPropertyChanged("FlgIntercompany");
                  }
            }
        }
        private byte _flgIntercompany;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgInval {
            get { return _flgInval; }
            set {
                  if (!Object.Equals(value,_flgInval)) {
                      OnPropertyChanging("FlgInval");
                      _flgInval  = value;
                      OnPropertyChanged("FlgInval");
                  }
            }
        }
        private byte _flgInval;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgIvaedit {
            get { return _flgIvaedit; }
            set {
                  if (!Object.Equals(value,_flgIvaedit)) {
                      OnPropertyChanging("FlgIvaedit");
                      _flgIvaedit  = value;
                      OnPropertyChanged("FlgIvaedit");
                  }
            }
        }
        private byte _flgIvaedit;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgIvaper {
            get { return _flgIvaper; }
            set {
                  if (!Object.Equals(value,_flgIvaper)) {
                      OnPropertyChanging("FlgIvaper");
                      _flgIvaper  = value;
                      OnPropertyChanged("FlgIvaper");
                  }
            }
        }
        private byte _flgIvaper;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoAttivitaIvaCO")]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal FlgIvaquater {
            get { return _flgIvaquater; }
            set {
                  // The range named TipoAttivitaIvaCO is not checked by the setter. Being a
                  // decimal, the value may also hold a fraction.
                  if (!Object.Equals(value,_flgIvaquater)) {
                      OnPropertyChanging("FlgIvaquater");
                      _flgIvaquater  = value;
                      OnPropertyChanged("FlgIvaquater");
                  }
            }
        }
        private decimal _flgIvaquater;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal FlgMonofasersm {
            get { return _flgMonofasersm; }
            set {
                  if (!Object.Equals(value,_flgMonofasersm)) {
                      OnPropertyChanging("FlgMonofasersm");
                      _flgMonofasersm  = value;
                      OnPropertyChanged("FlgMonofasersm");
                  }
            }
        }
        private decimal _flgMonofasersm;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgOperaz3000 {
            get { return _flgOperaz3000; }
            set {
                  if (!Object.Equals(value,_flgOperaz3000)) {
                      OnPropertyChanging("FlgOperaz3000");
                      _flgOperaz3000  = value;
                      OnPropertyChanged("FlgOperaz3000");
                  }
            }
        }
        private byte _flgOperaz3000;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgPfcli {
            get { return _flgPfcli; }
            set {
                  if (!Object.Equals(value,_flgPfcli)) {
                      OnPropertyChanging("FlgPfcli");
                      _flgPfcli  = value;
                      OnPropertyChanged("FlgPfcli");
                  }
            }
        }
        private byte _flgPfcli;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgPffor {
            get { return _flgPffor; }
            set {
                  if (!Object.Equals(value,_flgPffor)) {
                      OnPropertyChanging("FlgPffor");
                      _flgPffor  = value;
                      OnPropertyChanged("FlgPffor");
                  }
            }
        }
        private byte _flgPffor;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgPosticip {
            get { return _flgPosticip; }
            set {
                  if (!Object.Equals(value,_flgPosticip)) {
                      OnPropertyChanging("FlgPosticip");
                      _flgPosticip  = value;
                      OnPropertyChanged("FlgPosticip");
                  }
            }
        }
        private byte _flgPosticip;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgProduzione {
            get { return _flgProduzione; }
            set {
                  if (!Object.Equals(value,_flgProduzione)) {
                      OnPropertyChanging("FlgProduzione");
                      _flgProduzione  = value;
                      OnPropertyChanged("FlgProduzione");
                  }
            }
        }
        private byte _flgProduzione;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgR38bis {
            get { return _flgR38bis; }
            set {
                  if (!Object.Equals(value,_flgR38bis)) {
                      OnPropertyChanging("FlgR38bis");
                      _flgR38bis  = value;
                      OnPropertyChanged("FlgR38bis");
                  }
            }
        }
        private byte _flgR38bis;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal FlgRiepivasep {
            get { return _flgRiepivasep; }
            set {
                  if (!Object.Equals(value,_flgRiepivasep)) {
                      OnPropertyChanging("FlgRiepivasep");
                      _flgRiepivasep  = value;
                      OnPropertyChanged("FlgRiepivasep");
                  }
            }
        }
        private decimal _flgRiepivasep;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgSedi {
            get { return _flgSedi; }
            set {
                  if (!Object.Equals(value,_flgSedi)) {
                      OnPropertyChanging("FlgSedi");
                      _flgSedi  = value;
                      OnPropertyChanged("FlgSedi");
                  }
            }
        }
        private byte _flgSedi;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgSez {
            get { return _flgSez; }
            set {
                  if (!Object.Equals(value,_flgSez)) {
                      OnPropertyChanging("FlgSez");
                      _flgSez  = value;
                      OnPropertyChanged("FlgSez");
                  }
            }
        }
        private byte _flgSez;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgValuta {
            get { return _flgValuta; }
            set {
                  if (!Object.Equals(value,_flgValuta)) {
                      OnPropertyChanging("FlgValuta");
                      _flgValuta  = value;
                      OnPropertyChanged("FlgValuta");
                  }
            }
        }
        private byte _flgValuta;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgVend {
            get { return _flgVend; }
            set {
                  if (!Object.Equals(value,_flgVend)) {
                      OnPropertyChanging("FlgVend");
                      _flgVend  = value;
                      OnPropertyChanged("FlgVend");
                  }
            }
        }
        private byte _flgVend;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte FlgVenintra {
            get { return _flgVenintra; }
            set {
                  if (!Object.Equals(value,_flgVenintra)) {
                      OnPropertyChanging("FlgVenintra");
                      _flgVenintra  = value;
                      OnPropertyChanged("FlgVenintra");
                  }
            }
        }
        private byte _flgVenintra;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,0)]
          internal Nullable<decimal> GruppoCg10 {
            get { return _gruppoCg10; }
            private set {
                  // Internal with a private setter. In this class it is assigned only from
                  // GruppoPdcCG's setter and, as a data member, by deserialization.
                  if (!Object.Equals(value,_gruppoCg10)) {
                      OnPropertyChanging("GruppoCg10");
                      _gruppoCg10  = value;
                      OnPropertyChanged("GruppoCg10");
                  }
            }
        }
        private Nullable<decimal> _gruppoCg10;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(4,0)]
          
                public Nullable<decimal> GruppoCg14 {
            get { return _gruppoCg14; }
            set {
                  // Not linked to GruppoPdcCG or GruppoCg10, so changing the group link leaves
                  // this value alone.
                  if (!Object.Equals(value,_gruppoCg14)) {
                      OnPropertyChanging("GruppoCg14");
                      _gruppoCg14  = value;
                      OnPropertyChanged("GruppoCg14");
                  }
            }
        }
        private Nullable<decimal> _gruppoCg14;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(12,0)]
          
                public Nullable<decimal> IdmediaCg99 {
            get { return _idmediaCg99; }
            set {
                  if (!Object.Equals(value,_idmediaCg99)) {
                      OnPropertyChanging("IdmediaCg99");
                      _idmediaCg99  = value;
                      OnPropertyChanged("IdmediaCg99");
                  }
            }
        }
        private Nullable<decimal> _idmediaCg99;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndAgric {
            get { return _indAgric; }
            set {
                  if (!Object.Equals(value,_indAgric)) {
                      OnPropertyChanging("IndAgric");
                      _indAgric  = value;
                      OnPropertyChanged("IndAgric");
                  }
            }
        }
        private byte _indAgric;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndArt39 {
            get { return _indArt39; }
            set {
                  if (!Object.Equals(value,_indArt39)) {
                      OnPropertyChanging("IndArt39");
                      _indArt39  = value;
                      OnPropertyChanged("IndArt39");
                  }
            }
        }
        private byte _indArt39;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndBenius {
            get { return _indBenius; }
            set {
                  if (!Object.Equals(value,_indBenius)) {
                      OnPropertyChanging("IndBenius");
                      _indBenius  = value;
                      OnPropertyChanged("IndBenius");
                  }
            }
        }
        private byte _indBenius;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal IndBlacklist {
            get { return _indBlacklist; }
            set {
                  // A decimal, so values that differ only in scale compare equal and raise
                  // nothing.
                  if (!Object.Equals(value,_indBlacklist)) {
                      OnPropertyChanging("IndBlacklist");
                      _indBlacklist  = value;
                      OnPropertyChanged("IndBlacklist");
                  }
            }
        }
        private decimal _indBlacklist;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndCalciva {
            get { return _indCalciva; }
            set {
                  if (!Object.Equals(value,_indCalciva)) {
                      OnPropertyChanging("IndCalciva");
                      _indCalciva  = value;
                      OnPropertyChanged("IndCalciva");
                  }
            }
        }
        private byte _indCalciva;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndCatpart {
            get { return _indCatpart; }
            set {
                  if (!Object.Equals(value,_indCatpart)) {
                      OnPropertyChanging("IndCatpart");
                      _indCatpart  = value;
                      OnPropertyChanged("IndCatpart");
                  }
            }
        }
        private byte _indCatpart;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoContoDiffCambioCO")]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal IndContodiffcambio {
            get { return _indContodiffcambio; }
            set {
                  // The range named TipoContoDiffCambioCO is not checked here, and fractional
                  // decimals are accepted.
                  if (!Object.Equals(value,_indContodiffcambio)) {
                      OnPropertyChanging("IndContodiffcambio");
                      _indContodiffcambio  = value;
                      OnPropertyChanged("IndContodiffcambio");
                  }
            }
        }
        private decimal _indContodiffcambio;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoCreditoIvaF24CO")]
        [Mandatory()]
          
                public byte IndCredivaf24 {
            get { return _indCredivaf24; }
            set {
                  // The range named TipoCreditoIvaF24CO is not checked here. Nothing ties this
                  // value to FlgCredivaaccf24.
                  if (!Object.Equals(value,_indCredivaf24)) {
                      OnPropertyChanging("IndCredivaf24");
                      _indCredivaf24  = value;
                      OnPropertyChanged("IndCredivaf24");
                  }
            }
        }
        private byte _indCredivaf24;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoECBanCO")]
        [Mandatory()]
          
                public byte IndEcban {
            get { return _indEcban; }
            set {
                  // The range named TipoECBanCO is not checked here, so any byte is stored.
                  if (!Object.Equals(value,_indEcban)) {
                      OnPropertyChanging("IndEcban");
                      _indEcban  = value;
                      OnPropertyChanged("IndEcban");
                  }
            }
        }
        private byte _indEcban;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoECBanPNCO")]
        [Mandatory()]
                [WellFormedNumber(1,0)]
          
                public decimal IndEcbanpn {
            get { return _indEcbanpn; }
            set {
                  // The range named TipoECBanPNCO is not checked here, and fractional decimals are
                  // accepted.
                  if (!Object.Equals(value,_indEcbanpn)) {
                      OnPropertyChanging("IndEcbanpn");
                      _indEcbanpn  = value;
                      OnPropertyChanged("IndEcbanpn");
                  }
            }
        }
        private decimal _indEcbanpn;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoGestioneSediCO")]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal IndGestsedi {
            get { return _indGestsedi; }
            set {
                  // The range named TipoGestioneSediCO is not checked here. This value is set
                  // independently of FlgSedi.
                  if (!Object.Equals(value,_indGestsedi)) {
                      OnPropertyChanging("IndGestsedi");
                      _indGestsedi  = value;
                      OnPropertyChanged("IndGestsedi");
                  }
            }
        }
        private decimal _indGestsedi;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndIntraacq {
            get { return _indIntraacq; }
            set {
                  if (!Object.Equals(value,_indIntraacq)) {
                      OnPropertyChanging("IndIntraacq");
                      _indIntraacq  = value;
                      OnPropertyChanged("IndIntraacq");
                  }
            }
        }
        private byte _indIntraacq;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndIntraven {
            get { return _indIntraven; }
            set {
                  if (!Object.Equals(value,_indIntraven)) {
                      OnPropertyChanging("IndIntraven");
                      _indIntraven  = value;
                      OnPropertyChanged("IndIntraven");
                  }
            }
        }
        private byte _indIntraven;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal IndIvaacqagric {
            get { return _indIvaacqagric; }
            set {
                  if (!Object.Equals(value,_indIvaacqagric)) {
                      OnPropertyChanging("IndIvaacqagric");
                      _indIvaacqagric  = value;
                      OnPropertyChanged("IndIvaacqagric");
                  }
            }
        }
        private decimal _indIvaacqagric;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndPlafond {
            get { return _indPlafond; }
            set {
                  if (!Object.Equals(value,_indPlafond)) {
                      OnPropertyChanging("IndPlafond");
                      _indPlafond  = value;
                      OnPropertyChanged("IndPlafond");
                  }
            }
        }
        private byte _indPlafond;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndProf {
            get { return _indProf; }
            set {
                  if (!Object.Equals(value,_indProf)) {
                      OnPropertyChanging("IndProf");
                      _indProf  = value;
                      OnPropertyChanged("IndProf");
                  }
            }
        }
        private byte _indProf;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndProrata {
            get { return _indProrata; }
            set {
                  if (!Object.Equals(value,_indProrata)) {
                      OnPropertyChanging("IndProrata");
                      _indProrata  = value;
                      OnPropertyChanged("IndProrata");
                  }
            }
        }
        private byte _indProrata;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndRegaut {
            get { return _indRegaut; }
            set {
                  if (!Object.Equals(value,_indRegaut)) {
                      OnPropertyChanging("IndRegaut");
                      _indRegaut  = value;
                      OnPropertyChanged("IndRegaut");
                  }
            }
        }
        private byte _indRegaut;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndRegden {
            get { return _indRegden; }
            set {
                  if (!Object.Equals(value,_indRegden)) {
                      OnPropertyChanging("IndRegden");
                      _indRegden  = value;
                      OnPropertyChanged("IndRegden");
                  }
            }
        }
        private byte _indRegden;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoSaldoContoCO")]
        [Mandatory()]
          
                public byte IndSaldc {
            get { return _indSaldc; }
            set {
                  // The range named TipoSaldoContoCO is not checked here, so any byte is stored.
                  if (!Object.Equals(value,_indSaldc)) {
                      OnPropertyChanging("IndSaldc");
                      _indSaldc  = value;
                      OnPropertyChanged("IndSaldc");
                  }
            }
        }
        private byte _indSaldc;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [RangeOfValues(RangeName="TipoSezMovContCO")]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal IndSezmovcont {
            get { return _indSezmovcont; }
            set {
                  // The range named TipoSezMovContCO is not checked here, and fractional decimals
                  // are accepted.
                  if (!Object.Equals(value,_indSezmovcont)) {
                      OnPropertyChanging("IndSezmovcont");
                      _indSezmovcont  = value;
                      OnPropertyChanged("IndSezmovcont");
                  }
            }
        }
        private decimal _indSezmovcont;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndTipoden {
            get { return _indTipoden; }
            set {
                  if (!Object.Equals(value,_indTipoden)) {
                      OnPropertyChanging("IndTipoden");
                      _indTipoden  = value;
                      OnPropertyChanged("IndTipoden");
                  }
            }
        }
        private byte _indTipoden;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
          
                public byte IndVent {
            get { return _indVent; }
            set {
                  if (!Object.Equals(value,_indVent)) {
                      OnPropertyChanging("IndVent");
                      _indVent  = value;
                      OnPropertyChanged("IndVent");
                  }
            }
        }
        private byte _indVent;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percdetriva {
            get { return _percdetriva; }
            set {
                  // Values compare numerically, so 22.50m over 22.5m raises nothing. Negative or
                  // large values are not rejected by the setter.
                  if (!Object.Equals(value,_percdetriva)) {
                      OnPropertyChanging("Percdetriva");
                      _percdetriva  = value;
                      OnPropertyChanged("Percdetriva");
                  }
            }
        }
        private Nullable<decimal> _percdetriva;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percdetrred {
            get { return _percdetrred; }
            set {
                  if (!Object.Equals(value,_percdetrred)) {
                      OnPropertyChanging("Percdetrred");
                      _percdetrred  = value;
                      OnPropertyChanged("Percdetrred");
                  }
            }
        }
        private Nullable<decimal> _percdetrred;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
                public Nullable<decimal> Percfineanno {
            get { return _percfineanno; }
            set {
                  if (!Object.Equals(value,_percfineanno)) {
                      OnPropertyChanging("Percfineanno");
                      _percfineanno  = value;
                      OnPropertyChanged("Percfineanno");
                  }
            }
        }
        private Nullable<decimal> _percfineanno;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percforiva {
            get { return _percforiva; }
            set {
                  if (!Object.Equals(value,_percforiva)) {
                      OnPropertyChanging("Percforiva");
                      _percforiva  = value;
                      OnPropertyChanged("Percforiva");
                  }
            }
        }
        private Nullable<decimal> _percforiva;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percmanrip {
            get { return _percmanrip; }
            set {
                  if (!Object.Equals(value,_percmanrip)) {
                      OnPropertyChanging("Percmanrip");
                      _percmanrip  = value;
                      OnPropertyChanged("Percmanrip");
                  }
            }
        }
        private Nullable<decimal> _percmanrip;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percontint {
            get { return _percontint; }
            set {
                  if (!Object.Equals(value,_percontint)) {
                      OnPropertyChanging("Percontint");
                      _percontint  = value;
                      OnPropertyChanged("Percontint");
                  }
            }
        }
        private Nullable<decimal> _percontint;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percprorata {
            get { return _percprorata; }
            set {
                  if (!Object.Equals(value,_percprorata)) {
                      // Set independently of IndProrata; the setter reads no other field.
                      OnPropertyChanging("Percprorata");
                      _percprorata  = value;
                      OnPropertyChanged("Percprorata");
                  }
            }
        }
        private Nullable<decimal> _percprorata;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percredd {
            get { return _percredd; }
            set {
                  if (!Object.Equals(value,_percredd)) {
                      OnPropertyChanging("Percredd");
                      _percredd  = value;
                      OnPropertyChanged("Percredd");
                  }
            }
        }
        private Nullable<decimal> _percredd;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(5,2)]
          
                public Nullable<decimal> Percric {
            get { return _percric; }
            set {
                  if (!Object.Equals(value,_percric)) {
                      OnPropertyChanging("Percric");
                      _percric  = value;
                      OnPropertyChanged("Percric");
                  }
            }
        }
        private Nullable<decimal> _percric;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(2,0)]
          
                public Nullable<decimal> ProgEserdiffcambioCg19 {
            get { return _progEserdiffcambioCg19; }
            set {
                  // Set independently of AnnodiffcambioCg19; neither setter updates the other.
                  if (!Object.Equals(value,_progEserdiffcambioCg19)) {
                      OnPropertyChanging("ProgEserdiffcambioCg19");
                      _progEserdiffcambioCg19  = value;
                      OnPropertyChanged("ProgEserdiffcambioCg19");
                  }
            }
        }
        private Nullable<decimal> _progEserdiffcambioCg19;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(2)]
           
                public string Sezdefault {
            get { return _sezdefault; }
            set {
                  // The MaxTextLength limit of 2 is not applied here, so longer text is stored as
                  // given.
                  if (!Object.Equals(value,_sezdefault)) {
                      OnPropertyChanging("Sezdefault");
                      _sezdefault  = value;
                      OnPropertyChanged("Sezdefault");
                  }
            }
        }
        private string _sezdefault;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [WellFormedNumber(4,0)]
          
                public Nullable<decimal> SottospecCg14 {
            get { return _sottospecCg14; }
            set {
                  // Like GruppoCg14, this value is not touched when GruppoPdcCG changes.
                  if (!Object.Equals(value,_sottospecCg14)) {
                      OnPropertyChanging("SottospecCg14");
                      _sottospecCg14  = value;
                      OnPropertyChanged("SottospecCg14");
                  }
            }
        }
        private Nullable<decimal> _sottospecCg14;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [MaxTextLength(3)]
           
                public string SpecieCg14 {
            get { return _specieCg14; }
            set {
                  // Stored as assigned. GruppoPdcCG does not update it.
                  if (!Object.Equals(value,_specieCg14)) {
                      OnPropertyChanging("SpecieCg14");
                      _specieCg14  = value;
                      OnPropertyChanged("SpecieCg14");
                  }
            }
        }
        private string _specieCg14;
/// <summary>
         /// No Metadata Documentation available.
        /// </summary>
        [DataMember()]
        [Mandatory()]
                [WellFormedNumber(2,0)]
          
                public decimal Tipocont {
            get { return _tipocont; }
            set {
                  // Holds 0 on a new record, so a first assignment of 0 raises no events.
                  if (!Object.Equals(value,_tipocont)) {
                      OnPropertyChanging("Tipocont");
                      _tipocont  = value;
                      OnPropertyChanged("Tipocont");
                  }
            }
        }
        private decimal _tipocont;
        /// <summary>
        /// These explicit members map the contract's names onto this entity's columns. GruppoPDC
        /// reads the group number mirrored from GruppoPdcCG.
        /// </summary>
        Nullable<decimal> IAziendaDatiGestionaliContract.GruppoPDC { get { return GruppoCg10; } } 
/// <summary>
/// The byte is widened to int, so the contract sees values from 0 to 255.
/// </summary>
int IAziendaDatiGestionaliContract.FlgConind { get { return FlgConind; } } 
/// <summary>
/// CodRicBil is CodiceCg21, and a null value passes through as null.
/// </summary>
Nullable<decimal> IAziendaDatiGestionaliContract.CodRicBil { get { return CodiceCg21; } } 
/// <summary>
/// CodRiclassificazione is CodicePc01, and a null value passes through as null.
/// </summary>
Nullable<decimal> IAziendaDatiGestionaliContract.CodRiclassificazione { get { return CodicePc01; } } 

        #endregion


        #region    IEntityWithKey Members (Key)

        /// <summary>
        ///       Returns the point-to-point key of this object. (UseCurrentValues)
        /// </summary>
        /// <value>
        ///       Key object.
        /// </value>
        public AziendaDatiGestionaliCO.AziendaDatiGestionaliCOKey CurrentKey {
            // The key held by the base is cast to the nested key type. A key of any other type
            // makes this getter throw InvalidCastException.
            get { return (AziendaDatiGestionaliCOKey)((IEntityWithKey)this).CurrentKey; } 
        }
        
        #endregion


        #region    Navigation Properties

        /// <summary>
        /// Serialized with the record. DittaCg18 is a data member too, so the company number is
        /// written both inside the parent and on its own.
        /// </summary>
        [DataMember()]
        public AziendaCO Parent {
            get {
                // The as cast makes any parent entity that is not an AziendaCO read as null.
                // DittaCg18 then falls back to its own field.
                return ((IEntity)this).ParentEntity as AziendaCO;
            }
            set {
                // The change test looks at ParentEntity. Assigning the same company again raises
                // nothing and does not copy Ditta again.
                if (!Object.Equals(value, ((IEntity)this).ParentEntity)) {
                                OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                                // ParentEntity has just been set, so Parent on the next line
                                // already returns the new company. The copy goes through
                                // DittaCg18's private setter. With a parent now attached, that
                                // setter stores the number silently: no DittaCg18 events and no
                                // key update.
                                if (value != null){
                                    // Example: attaching a company whose Ditta is 12 sets the
                                    // field to 12. If Parent is later set to null, DittaCg18 keeps
                                    // reporting 12, because clearing the parent copies nothing
                                    // back.
                                    DittaCg18 = (decimal)(Parent.GetPropertyValue("Ditta"));
                                }
                                OnPropertyChanged("Parent");
                }
            }
        }



        #endregion

        #region    External Relations Properties


        /// <summary>
        /// Serialized alongside GruppoCg10, which holds the number taken from this object's Gruppo.
        /// </summary>
        [DataMember()]
        [ExternalRelation()]
        public SolraDex.AlyCE.Shared.Contracts.DomainModel.IGruppoPDCContract GruppoPdcCG {
            get {
                return _gruppoPdcCG;
            }
            set {
                // Object.Equals calls the current value's own Equals. A different instance that
                // compares equal counts as unchanged, and GruppoCg10 is not read again from it.
                if (!Object.Equals(value,_gruppoPdcCG)) {
                    OnPropertyChanging("GruppoPdcCG");
                    _gruppoPdcCG  = value;
                    // GruppoCg10 has a private setter and this class writes it only here, so it
                    // mirrors the linked group's Gruppo. Its own change events fire nested inside
                    // this property's Changing and Changed pair.
                    if (value != null)
                    {
                        // The linked object must also implement IGetPropertyValue and return a
                        // boxed decimal for Gruppo, otherwise a cast throws. If it throws,
                        // _gruppoPdcCG is already assigned. The link then stays set, GruppoCg10
                        // keeps its old value, and the Changed event for GruppoPdcCG is not
                        // raised.
                        this.GruppoCg10 = (decimal)(((SolraDex.AlyCE.Shared.IGetPropertyValue)(GruppoPdcCG)).GetPropertyValue(("Gruppo")));
                    }
                    else
                    {
                        // Clearing the link also clears the stored group number, since the default
                        // of a nullable decimal is null.
                        this.GruppoCg10 = default(System.Nullable<decimal>);
                    }
                    
                    OnPropertyChanged("GruppoPdcCG");
                }
            }
        }
        private SolraDex.AlyCE.Shared.Contracts.DomainModel.IGruppoPDCContract _gruppoPdcCG; 

        #endregion
        
        #region    External Relations (Keys)  
        
        /// <summary>
        ///   Property external association to GruppoPDCContract
        /// <see cref="GruppoPdcCG"/>
        /// </summary>
        public void SetExternal_GruppoPdcCG_FromKey(BaseKey externalKey) {
            
            // The property is named here as text, the same text as Informations.GruppoPdcCG.
            // Renaming GruppoPdcCG means changing this literal too.
            base.LoadExternal("GruppoPdcCG", externalKey);
        }
        
        
        #endregion
        
        #region    Equals override
        /// <summary>
        /// Tests whether two entities are equal by evaluating the primary key values.
        /// </summary>
        /// <param name="obj">
        ///   The <see cref="System.Object" /> to compare with the current <see cref="System.Object" />.
        /// </param>
        /// <returns>
        /// <c>true</c> if the specified <see cref="System.Object" /> is equal to the current
        /// <see cref="System.Object" />; otherwise, <c>false</c>.
        /// </returns>
        public override bool Equals(object obj) {
            // Equality is by primary key. Two records with the same company number compare equal
            // whatever their other settings hold.
            if (!base.Equals(obj)) {
                return false;
            }
            // The cast throws InvalidCastException if base.Equals ever accepts an object of
            // another type.
            var pk = (AziendaDatiGestionaliCO)obj;
            // This reads through the getter, so for attached records the parents' current Ditta
            // values are compared, not the stored fields.
            if (!Object.Equals(DittaCg18, pk.DittaCg18)) return false;
            if (!this.CustomEqualityEvaluationForAddedItems(pk)) return false;
            // If this instance also implements ICanExtendEntityEquals for this type, its
            // ExtendEquals must agree as well. Otherwise the checks above decide on their own.
            ICanExtendEntityEquals<AziendaDatiGestionaliCO> typedThis = this as ICanExtendEntityEquals<AziendaDatiGestionaliCO>;
            if (typedThis == null) {
                return true;
            }
            return typedThis.ExtendEquals(pk);
        }

        public override int GetHashCode() {
            // Built from the same key as Equals, so equal records hash alike as long as
            // ExtendGetHashCode agrees with ExtendEquals. Because DittaCg18 follows the parent,
            // the hash changes when the record gains a parent with another Ditta or when the
            // parent's Ditta changes. That must not happen while the record is stored in a hashed
            // collection or used as a dictionary key.
            int hashCode = DittaCg18.GetHashCode();
            ICanExtendEntityEquals<AziendaDatiGestionaliCO> typedThis = this as ICanExtendEntityEquals<AziendaDatiGestionaliCO>;
            if (typedThis == null) {
                return hashCode;
            }
            return hashCode ^ typedThis.ExtendGetHashCode();
        }

        public static bool operator ==(AziendaDatiGestionaliCO obj, AziendaDatiGestionaliCO other) {
            // The casts to Object compare references and stop this operator from calling itself.
            // null == null is true and null == record is false. Every other case goes to Equals,
            // including record == null.
            return (Object)obj == null ? (Object)other == null : obj.Equals(other);
        }

        public static bool operator !=(AziendaDatiGestionaliCO obj, AziendaDatiGestionaliCO other) {
            // Defined through ==, so the two operators cannot disagree.
            return !(obj == other);
        }
        #endregion

        #region    Create Key
        /// <summary>
        /// Returns a newly created empty key object.
        /// </summary>
        public override IEntityKey CreateKey() {
            // A new key with no entity behind it. Its DittaCg18 is the local field, 0 until set.
            return new AziendaDatiGestionaliCOKey();
        }
        /// <summary>
        /// Returns a newly created key object for this instance, where properties
        /// are populated from the specified entity instead of the current one.
        /// </summary>
        /// <param name="currentEntity">The specific entity instance.</param>
        public override IEntityKey CreateKey(IEntity currentEntity) {
            // A currentEntity of another type throws InvalidCastException here. Null passes the
            // cast and reaches the key constructor unchanged.
            return new AziendaDatiGestionaliCOKey((AziendaDatiGestionaliCO)currentEntity);
        }
        #endregion
        
        #region    Nested Key Class (AziendaDatiGestionaliCOKey)
        /// <summary>
        /// Class implementation of the primary key for the AziendaDatiGestionaliCO entity.
        /// </summary>
        [DataContract(IsReference = true)]
        public class AziendaDatiGestionaliCOKey : BaseKey {

            #region    Constructor

            /// <summary>
            /// Leaves the key without an owner, so DittaCg18 reads and writes only the local field.
            /// </summary>
            public AziendaDatiGestionaliCOKey() {
            
            }
    
            /// <summary>
            /// Initializes a new instance from an existing AziendaDatiGestionaliCO instance.
            /// </summary>
            /// <param name="currentEntity">An AziendaDatiGestionaliCO instance.</param>
            public AziendaDatiGestionaliCOKey(AziendaDatiGestionaliCO currentEntity)
            : base(currentEntity) {
            
            }

            #endregion

            #region    Properties

            /// <summary>
            /// No Metadata Documentation available.
            /// </summary>
            [DataMember()]
            public decimal DittaCg18 {
                get {
                    // While the key belongs to an entity it reads that entity's DittaCg18, which
                    // may in turn come from the entity's parent, so the key cannot lag behind the
                    // record. The object cast keeps the null test a plain reference check.
                    if ((object)base.EntityOwner != null) {
                        return ((AziendaDatiGestionaliCO)base.EntityOwner).DittaCg18;
                    } else return _dittaCg18;
                }
                set {
                    // The local copy is written first, every time. A key that later loses its
                    // owner keeps the last value set.
                    _dittaCg18  = value;
                    // When the key has an owner, the value is also pushed into the entity through
                    // its private setter. If that entity has a parent, it stores the number
                    // silently and keeps reporting the parent's Ditta. Example: with a parent
                    // Ditta of 12, setting the key to 7 and reading it back gives 12.
                    if ((object)base.EntityOwner != null) {
                        ((AziendaDatiGestionaliCO)base.EntityOwner).DittaCg18 = value;
                    }
                }
            }
            private decimal _dittaCg18;

            #endregion
        }
        #endregion
    
        #region    Informations and DatabaseInformations metadata

        /// <summary>
        /// Informations (MetaData) of AziendaDatiGestionaliCO entity.
        /// </summary>
        public static class Informations {
            /// <summary>
            /// EntityName (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string EntityName = "AziendaDatiGestionaliCO";
            /// <summary>
            /// EntitySetName (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string EntitySetName = "AziendaDatiGestionaliCOSet";
            /// <summary>
            /// Alqcor1Cg28 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor1Cg28 = "Alqcor1Cg28";
            /// <summary>
            /// Alqcor2Cg28 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor2Cg28 = "Alqcor2Cg28";
            /// <summary>
            /// Alqcor3Cg28 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor3Cg28 = "Alqcor3Cg28";
            /// <summary>
            /// Alqcor4Cg28 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor4Cg28 = "Alqcor4Cg28";
            /// <summary>
            /// AnnodiffcambioCg19 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string AnnodiffcambioCg19 = "AnnodiffcambioCg19";
            /// <summary>
            /// Art62ggdep (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Art62ggdep = "Art62ggdep";
            /// <summary>
            /// Art62ggndep (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Art62ggndep = "Art62ggndep";
            /// <summary>
            /// CodiceCg21 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg21 = "CodiceCg21";
            /// <summary>
            /// CodiceCg28 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg28 = "CodiceCg28";
            /// <summary>
            /// CodiceCg77 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg77 = "CodiceCg77";
            /// <summary>
            /// CodicePc01 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodicePc01 = "CodicePc01";
            /// <summary>
            /// Datainisez (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Datainisez = "Datainisez";
            /// <summary>
            /// Datainplafond (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Datainplafond = "Datainplafond";
            /// <summary>
            /// DittaCg18 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// FlgAcqintra (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAcqintra = "FlgAcqintra";
            /// <summary>
            /// FlgAdegcamb (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAdegcamb = "FlgAdegcamb";
            /// <summary>
            /// FlgAgviag (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAgviag = "FlgAgviag";
            /// <summary>
            /// FlgAmmciv (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAmmciv = "FlgAmmciv";
            /// <summary>
            /// FlgArt62 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgArt62 = "FlgArt62";
            /// <summary>
            /// FlgArtig (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgArtig = "FlgArtig";
            /// <summary>
            /// FlgAsscesp (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscesp = "FlgAsscesp";
            /// <summary>
            /// FlgAsscorr (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscorr = "FlgAsscorr";
            /// <summary>
            /// FlgAsscron (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscron = "FlgAsscron";
            /// <summary>
            /// FlgAssgior (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssgior = "FlgAssgior";
            /// <summary>
            /// FlgAssincassi (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssincassi = "FlgAssincassi";
            /// <summary>
            /// FlgAssinv (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssinv = "FlgAssinv";
            /// <summary>
            /// FlgAssivariep (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssivariep = "FlgAssivariep";
            /// <summary>
            /// FlgAssregiva (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssregiva = "FlgAssregiva";
            /// <summary>
            /// FlgAssregivabu (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssregivabu = "FlgAssregivabu";
            /// <summary>
            /// FlgCespiti (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgCespiti = "FlgCespiti";
            /// <summary>
            /// FlgChiuefor (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgChiuefor = "FlgChiuefor";
            /// <summary>
            /// FlgConind (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgConind = "FlgConind";
            /// <summary>
            /// FlgContabcassa (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgContabcassa = "FlgContabcassa";
            /// <summary>
            /// FlgCredivaaccf24 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgCredivaaccf24 = "FlgCredivaaccf24";
            /// <summary>
            /// FlgDescrmovpers (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgDescrmovpers = "FlgDescrmovpers";
            /// <summary>
            /// FlgDivisioni (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgDivisioni = "FlgDivisioni";
            /// <summary>
            /// FlgEccli (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEccli = "FlgEccli";
            /// <summary>
            /// FlgEcfor (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEcfor = "FlgEcfor";
            /// <summary>
            /// FlgEcinval (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEcinval = "FlgEcinval";
            /// <summary>
            /// FlgGesbenz (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgGesbenz = "FlgGesbenz";
            /// <summary>
            /// FlgGrandedistrib (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgGrandedistrib = "FlgGrandedistrib";
            /// <summary>
            /// FlgIntboll (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIntboll = "FlgIntboll";
            /// <summary>
            /// FlgIntercompany (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIntercompany = "FlgIntercompany";
            /// <summary>
            /// FlgInval (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgInval = "FlgInval";
            /// <summary>
            /// FlgIvaedit (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaedit = "FlgIvaedit";
            /// <summary>
            /// FlgIvaper (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaper = "FlgIvaper";
            /// <summary>
            /// FlgIvaquater (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaquater = "FlgIvaquater";
            /// <summary>
            /// FlgMonofasersm (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgMonofasersm = "FlgMonofasersm";
            /// <summary>
            /// FlgOperaz3000 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgOperaz3000 = "FlgOperaz3000";
            /// <summary>
            /// FlgPfcli (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPfcli = "FlgPfcli";
            /// <summary>
            /// FlgPffor (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPffor = "FlgPffor";
            /// <summary>
            /// FlgPosticip (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPosticip = "FlgPosticip";
            /// <summary>
            /// FlgProduzione (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgProduzione = "FlgProduzione";
            /// <summary>
            /// FlgR38bis (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgR38bis = "FlgR38bis";
            /// <summary>
            /// FlgRiepivasep (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgRiepivasep = "FlgRiepivasep";
            /// <summary>
            /// FlgSedi (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgSedi = "FlgSedi";
            /// <summary>
            /// FlgSez (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgSez = "FlgSez";
            /// <summary>
            /// FlgValuta (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgValuta = "FlgValuta";
            /// <summary>
            /// FlgVend (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgVend = "FlgVend";
            /// <summary>
            /// FlgVenintra (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgVenintra = "FlgVenintra";
            /// <summary>
            /// GruppoCg10 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string GruppoCg10 = "GruppoCg10";
            /// <summary>
            /// GruppoCg14 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string GruppoCg14 = "GruppoCg14";
            /// <summary>
            /// IdmediaCg99 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IdmediaCg99 = "IdmediaCg99";
            /// <summary>
            /// IndAgric (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndAgric = "IndAgric";
            /// <summary>
            /// IndArt39 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndArt39 = "IndArt39";
            /// <summary>
            /// IndBenius (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndBenius = "IndBenius";
            /// <summary>
            /// IndBlacklist (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndBlacklist = "IndBlacklist";
            /// <summary>
            /// IndCalciva (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCalciva = "IndCalciva";
            /// <summary>
            /// IndCatpart (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCatpart = "IndCatpart";
            /// <summary>
            /// IndContodiffcambio (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndContodiffcambio = "IndContodiffcambio";
            /// <summary>
            /// IndCredivaf24 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCredivaf24 = "IndCredivaf24";
            /// <summary>
            /// IndEcban (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndEcban = "IndEcban";
            /// <summary>
            /// IndEcbanpn (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndEcbanpn = "IndEcbanpn";
            /// <summary>
            /// IndGestsedi (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndGestsedi = "IndGestsedi";
            /// <summary>
            /// IndIntraacq (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIntraacq = "IndIntraacq";
            /// <summary>
            /// IndIntraven (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIntraven = "IndIntraven";
            /// <summary>
            /// IndIvaacqagric (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIvaacqagric = "IndIvaacqagric";
            /// <summary>
            /// IndPlafond (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndPlafond = "IndPlafond";
            /// <summary>
            /// IndProf (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndProf = "IndProf";
            /// <summary>
            /// IndProrata (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndProrata = "IndProrata";
            /// <summary>
            /// IndRegaut (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndRegaut = "IndRegaut";
            /// <summary>
            /// IndRegden (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndRegden = "IndRegden";
            /// <summary>
            /// IndSaldc (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndSaldc = "IndSaldc";
            /// <summary>
            /// IndSezmovcont (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndSezmovcont = "IndSezmovcont";
            /// <summary>
            /// IndTipoden (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndTipoden = "IndTipoden";
            /// <summary>
            /// IndVent (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndVent = "IndVent";
            /// <summary>
            /// Percdetriva (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percdetriva = "Percdetriva";
            /// <summary>
            /// Percdetrred (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percdetrred = "Percdetrred";
            /// <summary>
            /// Percfineanno (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percfineanno = "Percfineanno";
            /// <summary>
            /// Percforiva (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percforiva = "Percforiva";
            /// <summary>
            /// Percmanrip (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percmanrip = "Percmanrip";
            /// <summary>
            /// Percontint (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percontint = "Percontint";
            /// <summary>
            /// Percprorata (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percprorata = "Percprorata";
            /// <summary>
            /// Percredd (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percredd = "Percredd";
            /// <summary>
            /// Percric (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percric = "Percric";
            /// <summary>
            /// ProgEserdiffcambioCg19 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string ProgEserdiffcambioCg19 = "ProgEserdiffcambioCg19";
            /// <summary>
            /// Sezdefault (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Sezdefault = "Sezdefault";
            /// <summary>
            /// SottospecCg14 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string SottospecCg14 = "SottospecCg14";
            /// <summary>
            /// SpecieCg14 (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string SpecieCg14 = "SpecieCg14";
            /// <summary>
            /// Tipocont (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Tipocont = "Tipocont";
            /// <summary>
            /// Parent (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Parent = "Parent";

            /// <summary>
            /// GruppoPdcCG (MetaData) of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string GruppoPdcCG = "GruppoPdcCG";
        }


        /// <summary>
        /// Database Informations (MetaData) of AziendaDatiGestionaliCO entity.
        /// </summary>
        public static class DatabaseInformations {
            /// <summary>
            /// Source Table Name of AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string TableName = "CG25_ANADITTAGEST";
            /// <summary>
            /// Source Column Name of Alqcor1Cg28 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor1Cg28 = "CG25_ALQCOR1_CG28";
            /// <summary>
            /// Source Column Name of Alqcor2Cg28 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor2Cg28 = "CG25_ALQCOR2_CG28";
            /// <summary>
            /// Source Column Name of Alqcor3Cg28 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor3Cg28 = "CG25_ALQCOR3_CG28";
            /// <summary>
            /// Source Column Name of Alqcor4Cg28 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Alqcor4Cg28 = "CG25_ALQCOR4_CG28";
            /// <summary>
            /// Source Column Name of AnnodiffcambioCg19 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string AnnodiffcambioCg19 = "CG25_ANNODIFFCAMBIO_CG19";
            /// <summary>
            /// Source Column Name of Art62ggdep for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Art62ggdep = "CG25_ART62GGDEP";
            /// <summary>
            /// Source Column Name of Art62ggndep for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Art62ggndep = "CG25_ART62GGNDEP";
            /// <summary>
            /// Source Column Name of CodiceCg21 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg21 = "CG25_CODICE_CG21";
            /// <summary>
            /// Source Column Name of CodiceCg28 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg28 = "CG25_CODICE_CG28";
            /// <summary>
            /// Source Column Name of CodiceCg77 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodiceCg77 = "CG25_CODICE_CG77";
            /// <summary>
            /// Source Column Name of CodicePc01 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string CodicePc01 = "CG25_CODICE_PC01";
            /// <summary>
            /// Source Column Name of Datainisez for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Datainisez = "CG25_DATAINISEZ";
            /// <summary>
            /// Source Column Name of Datainplafond for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Datainplafond = "CG25_DATAINPLAFOND";
            /// <summary>
            /// Source Column Name of DittaCg18 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string DittaCg18 = "CG25_DITTA_CG18";
            /// <summary>
            /// Source Column Name of FlgAcqintra for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAcqintra = "CG25_FLGACQINTRA";
            /// <summary>
            /// Source Column Name of FlgAdegcamb for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAdegcamb = "CG25_FLGADEGCAMB";
            /// <summary>
            /// Source Column Name of FlgAgviag for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAgviag = "CG25_FLGAGVIAG";
            /// <summary>
            /// Source Column Name of FlgAmmciv for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAmmciv = "CG25_FLGAMMCIV";
            /// <summary>
            /// Source Column Name of FlgArt62 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgArt62 = "CG25_FLGART62";
            /// <summary>
            /// Source Column Name of FlgArtig for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgArtig = "CG25_FLGARTIG";
            /// <summary>
            /// Source Column Name of FlgAsscesp for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscesp = "CG25_FLGASSCESP";
            /// <summary>
            /// Source Column Name of FlgAsscorr for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscorr = "CG25_FLGASSCORR";
            /// <summary>
            /// Source Column Name of FlgAsscron for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAsscron = "CG25_FLGASSCRON";
            /// <summary>
            /// Source Column Name of FlgAssgior for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssgior = "CG25_FLGASSGIOR";
            /// <summary>
            /// Source Column Name of FlgAssincassi for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssincassi = "CG25_FLGASSINCASSI";
            /// <summary>
            /// Source Column Name of FlgAssinv for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssinv = "CG25_FLGASSINV";
            /// <summary>
            /// Source Column Name of FlgAssivariep for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssivariep = "CG25_FLGASSIVARIEP";
            /// <summary>
            /// Source Column Name of FlgAssregiva for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssregiva = "CG25_FLGASSREGIVA";
            /// <summary>
            /// Source Column Name of FlgAssregivabu for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgAssregivabu = "CG25_FLGASSREGIVABU";
            /// <summary>
            /// Source Column Name of FlgCespiti for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgCespiti = "CG25_FLGCESPITI";
            /// <summary>
            /// Source Column Name of FlgChiuefor for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgChiuefor = "CG25_FLGCHIUEFOR";
            /// <summary>
            /// Source Column Name of FlgConind for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgConind = "CG25_FLGCONIND";
            /// <summary>
            /// Source Column Name of FlgContabcassa for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgContabcassa = "CG25_FLGCONTABCASSA";
            /// <summary>
            /// Source Column Name of FlgCredivaaccf24 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgCredivaaccf24 = "CG25_FLGCREDIVAACCF24";
            /// <summary>
            /// Source Column Name of FlgDescrmovpers for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgDescrmovpers = "CG25_FLGDESCRMOVPERS";
            /// <summary>
            /// Source Column Name of FlgDivisioni for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgDivisioni = "CG25_FLGDIVISIONI";
            /// <summary>
            /// Source Column Name of FlgEccli for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEccli = "CG25_FLGECCLI";
            /// <summary>
            /// Source Column Name of FlgEcfor for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEcfor = "CG25_FLGECFOR";
            /// <summary>
            /// Source Column Name of FlgEcinval for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgEcinval = "CG25_FLGECINVAL";
            /// <summary>
            /// Source Column Name of FlgGesbenz for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgGesbenz = "CG25_FLGGESBENZ";
            /// <summary>
            /// Source Column Name of FlgGrandedistrib for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgGrandedistrib = "CG25_FLGGRANDEDISTRIB";
            /// <summary>
            /// Source Column Name of FlgIntboll for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIntboll = "CG25_FLGINTBOLL";
            /// <summary>
            /// Source Column Name of FlgIntercompany for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIntercompany = "CG25_FLGINTERCOMPANY";
            /// <summary>
            /// Source Column Name of FlgInval for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgInval = "CG25_FLGINVAL";
            /// <summary>
            /// Source Column Name of FlgIvaedit for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaedit = "CG25_FLGIVAEDIT";
            /// <summary>
            /// Source Column Name of FlgIvaper for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaper = "CG25_FLGIVAPER";
            /// <summary>
            /// Source Column Name of FlgIvaquater for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgIvaquater = "CG25_FLGIVAQUATER";
            /// <summary>
            /// Source Column Name of FlgMonofasersm for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgMonofasersm = "CG25_FLGMONOFASERSM";
            /// <summary>
            /// Source Column Name of FlgOperaz3000 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgOperaz3000 = "CG25_FLGOPERAZ3000";
            /// <summary>
            /// Source Column Name of FlgPfcli for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPfcli = "CG25_FLGPFCLI";
            /// <summary>
            /// Source Column Name of FlgPffor for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPffor = "CG25_FLGPFFOR";
            /// <summary>
            /// Source Column Name of FlgPosticip for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgPosticip = "CG25_FLGPOSTICIP";
            /// <summary>
            /// Source Column Name of FlgProduzione for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgProduzione = "CG25_FLGPRODUZIONE";
            /// <summary>
            /// Source Column Name of FlgR38bis for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgR38bis = "CG25_FLGR38BIS";
            /// <summary>
            /// Source Column Name of FlgRiepivasep for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgRiepivasep = "CG25_FLGRIEPIVASEP";
            /// <summary>
            /// Source Column Name of FlgSedi for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgSedi = "CG25_FLGSEDI";
            /// <summary>
            /// Source Column Name of FlgSez for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgSez = "CG25_FLGSEZ";
            /// <summary>
            /// Source Column Name of FlgValuta for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgValuta = "CG25_FLGVALUTA";
            /// <summary>
            /// Source Column Name of FlgVend for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgVend = "CG25_FLGVEND";
            /// <summary>
            /// Source Column Name of FlgVenintra for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string FlgVenintra = "CG25_FLGVENINTRA";
            /// <summary>
            /// Source Column Name of GruppoCg10 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string GruppoCg10 = "CG25_GRUPPO_CG10";
            /// <summary>
            /// Source Column Name of GruppoCg14 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string GruppoCg14 = "CG25_GRUPPO_CG14";
            /// <summary>
            /// Source Column Name of IdmediaCg99 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IdmediaCg99 = "CG25_IDMEDIA_CG99";
            /// <summary>
            /// Source Column Name of IndAgric for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndAgric = "CG25_INDAGRIC";
            /// <summary>
            /// Source Column Name of IndArt39 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndArt39 = "CG25_INDART39";
            /// <summary>
            /// Source Column Name of IndBenius for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndBenius = "CG25_INDBENIUS";
            /// <summary>
            /// Source Column Name of IndBlacklist for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndBlacklist = "CG25_INDBLACKLIST";
            /// <summary>
            /// Source Column Name of IndCalciva for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCalciva = "CG25_INDCALCIVA";
            /// <summary>
            /// Source Column Name of IndCatpart for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCatpart = "CG25_INDCATPART";
            /// <summary>
            /// Source Column Name of IndContodiffcambio for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndContodiffcambio = "CG25_INDCONTODIFFCAMBIO";
            /// <summary>
            /// Source Column Name of IndCredivaf24 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndCredivaf24 = "CG25_INDCREDIVAF24";
            /// <summary>
            /// Source Column Name of IndEcban for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndEcban = "CG25_INDECBAN";
            /// <summary>
            /// Source Column Name of IndEcbanpn for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndEcbanpn = "CG25_INDECBANPN";
            /// <summary>
            /// Source Column Name of IndGestsedi for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndGestsedi = "CG25_INDGESTSEDI";
            /// <summary>
            /// Source Column Name of IndIntraacq for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIntraacq = "CG25_INDINTRAACQ";
            /// <summary>
            /// Source Column Name of IndIntraven for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIntraven = "CG25_INDINTRAVEN";
            /// <summary>
            /// Source Column Name of IndIvaacqagric for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndIvaacqagric = "CG25_INDIVAACQAGRIC";
            /// <summary>
            /// Source Column Name of IndPlafond for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndPlafond = "CG25_INDPLAFOND";
            /// <summary>
            /// Source Column Name of IndProf for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndProf = "CG25_INDPROF";
            /// <summary>
            /// Source Column Name of IndProrata for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndProrata = "CG25_INDPRORATA";
            /// <summary>
            /// Source Column Name of IndRegaut for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndRegaut = "CG25_INDREGAUT";
            /// <summary>
            /// Source Column Name of IndRegden for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndRegden = "CG25_INDREGDEN";
            /// <summary>
            /// Source Column Name of IndSaldc for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndSaldc = "CG25_INDSALDC";
            /// <summary>
            /// Source Column Name of IndSezmovcont for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndSezmovcont = "CG25_INDSEZMOVCONT";
            /// <summary>
            /// Source Column Name of IndTipoden for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndTipoden = "CG25_INDTIPODEN";
            /// <summary>
            /// Source Column Name of IndVent for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string IndVent = "CG25_INDVENT";
            /// <summary>
            /// Source Column Name of Percdetriva for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percdetriva = "CG25_PERCDETRIVA";
            /// <summary>
            /// Source Column Name of Percdetrred for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percdetrred = "CG25_PERCDETRRED";
            /// <summary>
            /// Source Column Name of Percfineanno for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percfineanno = "CG25_PERCFINEANNO";
            /// <summary>
            /// Source Column Name of Percforiva for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percforiva = "CG25_PERCFORIVA";
            /// <summary>
            /// Source Column Name of Percmanrip for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percmanrip = "CG25_PERCMANRIP";
            /// <summary>
            /// Source Column Name of Percontint for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percontint = "CG25_PERCONTINT";
            /// <summary>
            /// Source Column Name of Percprorata for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percprorata = "CG25_PERCPRORATA";
            /// <summary>
            /// Source Column Name of Percredd for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percredd = "CG25_PERCREDD";
            /// <summary>
            /// Source Column Name of Percric for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Percric = "CG25_PERCRIC";
            /// <summary>
            /// Source Column Name of ProgEserdiffcambioCg19 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string ProgEserdiffcambioCg19 = "CG25_PROGESERDIFFCAMBIO_CG19";
            /// <summary>
            /// Source Column Name of Sezdefault for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Sezdefault = "CG25_SEZDEFAULT";
            /// <summary>
            /// Source Column Name of SottospecCg14 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string SottospecCg14 = "CG25_SOTTOSPEC_CG14";
            /// <summary>
            /// Source Column Name of SpecieCg14 for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string SpecieCg14 = "CG25_SPECIE_CG14";
            /// <summary>
            /// Source Column Name of Tipocont for AziendaDatiGestionaliCO entity.
            /// </summary>
            public const string Tipocont = "CG25_TIPOCONT";
        }
        #endregion

    }
}
