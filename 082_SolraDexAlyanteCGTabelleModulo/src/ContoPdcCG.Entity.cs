/*
 * Defines the ContoPdcCG entity: a change-notifying record whose properties mirror the CG24_TABPDC
 * columns plus a few unmapped ones, a composite key built from Conto and GruppoCg10, and the
 * validation that ties the two-character prefix of Conto to an optional ClienteFornitore object
 * held in CliFor. Each scalar property setter follows one pattern: do nothing when the new value
 * is Object.Equals to the stored one, otherwise raise OnPropertyChanging, store the value, and
 * raise OnPropertyChanged; Descr adds one extra step in the middle. Assigning GruppoPdcCG rewrites
 * GruppoCg10, and assigning Descr pushes the text into the DescrizioniLingua child set, so each of
 * those pairs stays in step. Equality, hashing and the nested ContoPdcCGKey all read Conto and
 * GruppoCg10. ValidateImplementation runs its own account rules only after the base validation has
 * passed.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CG_TabelleModulo
{
    [MetadataType(typeof(ContoPdcCG_Validations))]
    [DataContract(IsReference = true)]
    public partial class ContoPdcCG : BaseEntity, IContoPDCContract, ICanExtendEntityEquals<ContoPdcCG>, IEntityWithTypedKey<ContoPdcCG.ContoPdcCGKey>
    {
        /// <summary>
        /// Registers ContoPdcCG_Validations as the metadata type with TypeDescriptor, so that code
        /// reading attributes through TypeDescriptor sees the attributes declared on that class
        /// attached to the matching ContoPdcCG properties. Because this is the static constructor,
        /// the registration happens once, before the first instance of ContoPdcCG is created.
        /// </summary>
        static ContoPdcCG()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ContoPdcCG), typeof(ContoPdcCG_Validations)), typeof(ContoPdcCG));
        }
        
        /// <summary>
        /// Starts IdEntityWithDescriptions at 0 by writing the backing field directly, so no change
        /// events fire for that value. DescrizioniLingua instead goes through its internal setter,
        /// which raises its change events and registers the new set with AddChildrenCollection, so
        /// a new entity already owns a registered description set.
        /// </summary>
        public ContoPdcCG()
        {
            this._idEntityWithDescriptions = 0;
            this.DescrizioniLingua = new DescrizioneLinguaCGSet(this);
        }

		#region Public Properties

        /// <summary>
        /// Proprietà CliFor
        /// PropertyName=CliFor;EntityPropertyName=CliFor;DomainProperty=CliFor;ColumnName=<NO COLUMN>;
        /// </summary>
		[DataMember()]
        public IClienteFornitoreContract CliFor
		{
			set
			{
			    // Object.Equals first checks reference identity and null, then defers to the
			    // contract object's own Equals, so a different instance that compares equal is not
			    // stored and raises no events. CliFor takes part in ExtendEquals and
			    // ExtendGetHashCode only while GestisciCliFor is true.
			    if (!Object.Equals(value, this._cliFor))
			    {
                    OnPropertyChanging("CliFor");
                    this._cliFor = value;
                    OnPropertyChanged("CliFor");
			    }
			}
			get { return this._cliFor; }
		}
		/// <summary>
		/// Proprietà CodiceCg22
		/// PropertyName=CodiceCg22;EntityPropertyName=CodiceCg22;DomainProperty=CodiceCg22;ColumnName=CG24_CODICE_CG22;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(4, 0)]
		public Nullable<System.Decimal> CodiceCg22 
		{
			set
			{
			    // The value is boxed and compared with Decimal equality, which ignores scale: with
			    // 5.0 stored, assigning 5.00 counts as no change, so the stored value keeps its
			    // single decimal place and no events fire. Replacing a value with null, or null
			    // with a value, always counts as a change.
			    if (!Object.Equals(value, this._codiceCg22))
			    {
                    OnPropertyChanging("CodiceCg22");
                    this._codiceCg22 = value;
                    OnPropertyChanged("CodiceCg22");
			    }
			}
			get { return this._codiceCg22; }
		}
		/// <summary>
		/// Proprietà CodiceCgc0
		/// PropertyName=CodiceCgc0;EntityPropertyName=CodiceCgc0;DomainProperty=CodiceCgc0;ColumnName=CG24_CODICE_CGC0;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(4, 0)]
		public Nullable<System.Decimal> CodiceCgc0 
		{
			set
			{
			    if (!Object.Equals(value, this._codiceCgc0))
			    {
                    OnPropertyChanging("CodiceCgc0");
                    this._codiceCgc0 = value;
                    OnPropertyChanged("CodiceCgc0");
			    }
			}
			get { return this._codiceCgc0; }
		}
		/// <summary>
		/// Proprietà CodiceMastroCliente
		/// PropertyName=CodiceMastroCliente;EntityPropertyName=CodiceMastroCliente;DomainProperty=CodiceMastroCliente;ColumnName=<NO COLUMN>;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(2)]
		public System.String CodiceMastroCliente 
		{
			set
			{
			    // String comparison here is ordinal and case-sensitive. ValidateImplementation
			    // compares this value with the first two characters of Conto using ==, so it
			    // matches only when it is exactly those two characters; null never matches, since
			    // the Substring result is never null.
			    if (!Object.Equals(value, this._codiceMastroCliente))
			    {
                    OnPropertyChanging("CodiceMastroCliente");
                    this._codiceMastroCliente = value;
                    OnPropertyChanged("CodiceMastroCliente");
			    }
			}
			get { return this._codiceMastroCliente; }
		}
		/// <summary>
		/// Proprietà CodiceMastroFornitore
		/// PropertyName=CodiceMastroFornitore;EntityPropertyName=CodiceMastroFornitore;DomainProperty=CodiceMastroFornitore;ColumnName=<NO COLUMN>;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(2)]
		public System.String CodiceMastroFornitore 
		{
			set
			{
			    // Plays the same part as CodiceMastroCliente for the TipoCf 1 branch of
			    // ValidateImplementation. If both codes hold the same two characters, a Conto with
			    // that prefix counts as both kinds of mastro, and a CliFor with TipoCf 0 or 1 then
			    // passes.
			    if (!Object.Equals(value, this._codiceMastroFornitore))
			    {
                    OnPropertyChanging("CodiceMastroFornitore");
                    this._codiceMastroFornitore = value;
                    OnPropertyChanged("CodiceMastroFornitore");
			    }
			}
			get { return this._codiceMastroFornitore; }
		}
		/// <summary>
		/// Proprietà CogeprogeAbil
		/// PropertyName=CogeprogeAbil;EntityPropertyName=CogeprogeAbil;DomainProperty=CogeprogeAbil;ColumnName=CG24_COGEPROGE_ABIL;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte CogeprogeAbil 
		{
			set
			{
			    // Byte properties compare boxed bytes, so only a different numeric value raises
			    // events; a new instance holds 0 here until something assigns it.
			    if (!Object.Equals(value, this._cogeprogeAbil))
			    {
                    OnPropertyChanging("CogeprogeAbil");
                    this._cogeprogeAbil = value;
                    OnPropertyChanged("CogeprogeAbil");
			    }
			}
			get { return this._cogeprogeAbil; }
		}
		/// <summary>
		/// Proprietà CogeprogeAttivita
		/// PropertyName=CogeprogeAttivita;EntityPropertyName=CogeprogeAttivita;DomainProperty=CogeprogeAttivita;ColumnName=CG24_COGEPROGE_ATTIVITA;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte CogeprogeAttivita 
		{
			set
			{
			    if (!Object.Equals(value, this._cogeprogeAttivita))
			    {
                    OnPropertyChanging("CogeprogeAttivita");
                    this._cogeprogeAttivita = value;
                    OnPropertyChanged("CogeprogeAttivita");
			    }
			}
			get { return this._cogeprogeAttivita; }
		}
		/// <summary>
		/// Proprietà CogeprogeMateriali
		/// PropertyName=CogeprogeMateriali;EntityPropertyName=CogeprogeMateriali;DomainProperty=CogeprogeMateriali;ColumnName=CG24_COGEPROGE_MATERIALI;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte CogeprogeMateriali 
		{
			set
			{
			    if (!Object.Equals(value, this._cogeprogeMateriali))
			    {
                    OnPropertyChanging("CogeprogeMateriali");
                    this._cogeprogeMateriali = value;
                    OnPropertyChanged("CogeprogeMateriali");
			    }
			}
			get { return this._cogeprogeMateriali; }
		}
		/// <summary>
		/// Proprietà CogeprogeNodo
		/// PropertyName=CogeprogeNodo;EntityPropertyName=CogeprogeNodo;DomainProperty=CogeprogeNodo;ColumnName=CG24_COGEPROGE_NODO;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte CogeprogeNodo 
		{
			set
			{
			    if (!Object.Equals(value, this._cogeprogeNodo))
			    {
                    OnPropertyChanging("CogeprogeNodo");
                    this._cogeprogeNodo = value;
                    OnPropertyChanged("CogeprogeNodo");
			    }
			}
			get { return this._cogeprogeNodo; }
		}
		/// <summary>
		/// Proprietà CogeprogeSpese
		/// PropertyName=CogeprogeSpese;EntityPropertyName=CogeprogeSpese;DomainProperty=CogeprogeSpese;ColumnName=CG24_COGEPROGE_SPESE;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte CogeprogeSpese 
		{
			set
			{
			    if (!Object.Equals(value, this._cogeprogeSpese))
			    {
                    OnPropertyChanging("CogeprogeSpese");
                    this._cogeprogeSpese = value;
                    OnPropertyChanged("CogeprogeSpese");
			    }
			}
			get { return this._cogeprogeSpese; }
		}
		/// <summary>
		/// Proprietà Conto
		/// PropertyName=Conto;EntityPropertyName=Conto;DomainProperty=Conto;ColumnName=CG24_CONTO;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.AllowedCharsAttribute(SolraDex.AlyCE.DomainModel.AllowedChars.DigitsText)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Conto 
		{
			set
			{
			    // Conto is one half of the entity's identity: Equals, GetHashCode and
			    // ContoPdcCGKey.Conto all read it, so changing it on an entity already placed in a
			    // hash-based collection leaves it filed under its old hash code. Writing
			    // ContoPdcCGKey.Conto on a key whose EntityOwner is this entity also ends up here
			    // and raises these events.
			    if (!Object.Equals(value, this._conto))
			    {
                    OnPropertyChanging("Conto");
                    this._conto = value;
                    OnPropertyChanged("Conto");
			    }
			}
			get { return this._conto; }
		}
		/// <summary>
		/// Proprietà Contoape
		/// PropertyName=Contoape;EntityPropertyName=Contoape;DomainProperty=Contoape;ColumnName=CG24_CONTOAPE;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contoape 
		{
			set
			{
			    // This and the other Conto* string properties that follow use the plain setter
			    // pattern with no link to Conto, to equality or to ValidateImplementation; only
			    // their declared attributes constrain them.
			    if (!Object.Equals(value, this._contoape))
			    {
                    OnPropertyChanging("Contoape");
                    this._contoape = value;
                    OnPropertyChanged("Contoape");
			    }
			}
			get { return this._contoape; }
		}
		/// <summary>
		/// Proprietà Contochiu
		/// PropertyName=Contochiu;EntityPropertyName=Contochiu;DomainProperty=Contochiu;ColumnName=CG24_CONTOCHIU;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contochiu 
		{
			set
			{
			    if (!Object.Equals(value, this._contochiu))
			    {
                    OnPropertyChanging("Contochiu");
                    this._contochiu = value;
                    OnPropertyChanged("Contochiu");
			    }
			}
			get { return this._contochiu; }
		}
		/// <summary>
		/// Proprietà Contocrsosp
		/// PropertyName=Contocrsosp;EntityPropertyName=Contocrsosp;DomainProperty=Contocrsosp;ColumnName=CG24_CONTOCRSOSP;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contocrsosp 
		{
			set
			{
			    if (!Object.Equals(value, this._contocrsosp))
			    {
                    OnPropertyChanging("Contocrsosp");
                    this._contocrsosp = value;
                    OnPropertyChanged("Contocrsosp");
			    }
			}
			get { return this._contocrsosp; }
		}
		/// <summary>
		/// Proprietà Contoratatt
		/// PropertyName=Contoratatt;EntityPropertyName=Contoratatt;DomainProperty=Contoratatt;ColumnName=CG24_CONTORATATT;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contoratatt 
		{
			set
			{
			    if (!Object.Equals(value, this._contoratatt))
			    {
                    OnPropertyChanging("Contoratatt");
                    this._contoratatt = value;
                    OnPropertyChanged("Contoratatt");
			    }
			}
			get { return this._contoratatt; }
		}
		/// <summary>
		/// Proprietà Contoratpass
		/// PropertyName=Contoratpass;EntityPropertyName=Contoratpass;DomainProperty=Contoratpass;ColumnName=CG24_CONTORATPASS;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contoratpass 
		{
			set
			{
			    if (!Object.Equals(value, this._contoratpass))
			    {
                    OnPropertyChanging("Contoratpass");
                    this._contoratpass = value;
                    OnPropertyChanged("Contoratpass");
			    }
			}
			get { return this._contoratpass; }
		}
		/// <summary>
		/// Proprietà Contorisatt
		/// PropertyName=Contorisatt;EntityPropertyName=Contorisatt;DomainProperty=Contorisatt;ColumnName=CG24_CONTORISATT;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contorisatt 
		{
			set
			{
			    if (!Object.Equals(value, this._contorisatt))
			    {
                    OnPropertyChanging("Contorisatt");
                    this._contorisatt = value;
                    OnPropertyChanged("Contorisatt");
			    }
			}
			get { return this._contorisatt; }
		}
		/// <summary>
		/// Proprietà Contorispass
		/// PropertyName=Contorispass;EntityPropertyName=Contorispass;DomainProperty=Contorispass;ColumnName=CG24_CONTORISPASS;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public System.String Contorispass 
		{
			set
			{
			    if (!Object.Equals(value, this._contorispass))
			    {
                    OnPropertyChanging("Contorispass");
                    this._contorispass = value;
                    OnPropertyChanged("Contorispass");
			    }
			}
			get { return this._contorispass; }
		}
		/// <summary>
		/// Proprietà Descr
		/// PropertyName=Descr;EntityPropertyName=Descr;DomainProperty=Descr;ColumnName=CG24_DESCR;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(40)]
		public System.String Descr 
		{
			set
			{
			    if (!Object.Equals(value, this._descr))
			    {
                    OnPropertyChanging("Descr");
                    this._descr = value;
                    // PostSet_Descr runs after the field is written but before OnPropertyChanged,
                    // so listeners of the Descr change already see DescrizioniLingua updated. The
                    // helper receives whatever Idconto and IdEntityWithDescriptions hold at this
                    // moment; assigning Idconto afterwards does not run it again.
                    PostSet_Descr(value);
                    OnPropertyChanged("Descr");
			    }
			}
			get { return this._descr; }
		}
		/// <summary>
		/// Proprietà FlgAggfatt
		/// PropertyName=FlgAggfatt;EntityPropertyName=FlgAggfatt;DomainProperty=FlgAggfatt;ColumnName=CG24_FLGAGGFATT;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgAggfatt 
		{
			set
			{
			    if (!Object.Equals(value, this._flgAggfatt))
			    {
                    OnPropertyChanging("FlgAggfatt");
                    this._flgAggfatt = value;
                    OnPropertyChanged("FlgAggfatt");
			    }
			}
			get { return this._flgAggfatt; }
		}
		/// <summary>
		/// Proprietà FlgBilconsattpassdist
		/// PropertyName=FlgBilconsattpassdist;EntityPropertyName=FlgBilconsattpassdist;DomainProperty=FlgBilconsattpassdist;ColumnName=CG24_FLGBILCONSATTPASSDIST;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgBilconsattpassdist 
		{
			set
			{
			    if (!Object.Equals(value, this._flgBilconsattpassdist))
			    {
                    OnPropertyChanging("FlgBilconsattpassdist");
                    this._flgBilconsattpassdist = value;
                    OnPropertyChanged("FlgBilconsattpassdist");
			    }
			}
			get { return this._flgBilconsattpassdist; }
		}
		/// <summary>
		/// Proprietà FlgContoimm
		/// PropertyName=FlgContoimm;EntityPropertyName=FlgContoimm;DomainProperty=FlgContoimm;ColumnName=CG24_FLGCONTOIMM;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgContoimm 
		{
			set
			{
			    if (!Object.Equals(value, this._flgContoimm))
			    {
                    OnPropertyChanging("FlgContoimm");
                    this._flgContoimm = value;
                    OnPropertyChanged("FlgContoimm");
			    }
			}
			get { return this._flgContoimm; }
		}
		/// <summary>
		/// Proprietà FlgGesec
		/// PropertyName=FlgGesec;EntityPropertyName=FlgGesec;DomainProperty=FlgGesec;ColumnName=CG24_FLGGESEC;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgGesec 
		{
			set
			{
			    if (!Object.Equals(value, this._flgGesec))
			    {
                    OnPropertyChanging("FlgGesec");
                    this._flgGesec = value;
                    OnPropertyChanged("FlgGesec");
			    }
			}
			get { return this._flgGesec; }
		}
		/// <summary>
		/// Proprietà FlgGespor
		/// PropertyName=FlgGespor;EntityPropertyName=FlgGespor;DomainProperty=FlgGespor;ColumnName=CG24_FLGGESPOR;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgGespor 
		{
			set
			{
			    if (!Object.Equals(value, this._flgGespor))
			    {
                    OnPropertyChanging("FlgGespor");
                    this._flgGespor = value;
                    OnPropertyChanged("FlgGespor");
			    }
			}
			get { return this._flgGespor; }
		}
		/// <summary>
		/// Proprietà FlgIntercompany
		/// PropertyName=FlgIntercompany;EntityPropertyName=FlgIntercompany;DomainProperty=FlgIntercompany;ColumnName=CG24_FLGINTERCOMPANY;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgIntercompany 
		{
			set
			{
			    if (!Object.Equals(value, this._flgIntercompany))
			    {
                    OnPropertyChanging("FlgIntercompany");
                    this._flgIntercompany = value;
                    OnPropertyChanged("FlgIntercompany");
			    }
			}
			get { return this._flgIntercompany; }
		}
		/// <summary>
		/// Proprietà FlgOpnonfin
		/// PropertyName=FlgOpnonfin;EntityPropertyName=FlgOpnonfin;DomainProperty=FlgOpnonfin;ColumnName=CG24_FLGOPNONFIN;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal FlgOpnonfin 
		{
			set
			{
			    // Unlike the other Flg* properties, this one is stored as Decimal, so the
			    // comparison follows Decimal equality: 1 and 1.0 count as the same value and the
			    // second assignment raises nothing.
			    if (!Object.Equals(value, this._flgOpnonfin))
			    {
                    OnPropertyChanging("FlgOpnonfin");
                    this._flgOpnonfin = value;
                    OnPropertyChanged("FlgOpnonfin");
			    }
			}
			get { return this._flgOpnonfin; }
		}
		/// <summary>
		/// Proprietà FlgRaganal
		/// PropertyName=FlgRaganal;EntityPropertyName=FlgRaganal;DomainProperty=FlgRaganal;ColumnName=CG24_FLGRAGANAL;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgRaganal 
		{
			set
			{
			    if (!Object.Equals(value, this._flgRaganal))
			    {
                    OnPropertyChanging("FlgRaganal");
                    this._flgRaganal = value;
                    OnPropertyChanged("FlgRaganal");
			    }
			}
			get { return this._flgRaganal; }
		}
		/// <summary>
		/// Proprietà FlgRarp
		/// PropertyName=FlgRarp;EntityPropertyName=FlgRarp;DomainProperty=FlgRarp;ColumnName=CG24_FLGRARP;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgRarp 
		{
			set
			{
			    if (!Object.Equals(value, this._flgRarp))
			    {
                    OnPropertyChanging("FlgRarp");
                    this._flgRarp = value;
                    OnPropertyChanged("FlgRarp");
			    }
			}
			get { return this._flgRarp; }
		}
		/// <summary>
		/// Proprietà FlgSaldog
		/// PropertyName=FlgSaldog;EntityPropertyName=FlgSaldog;DomainProperty=FlgSaldog;ColumnName=CG24_FLGSALDOG;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgSaldog 
		{
			set
			{
			    if (!Object.Equals(value, this._flgSaldog))
			    {
                    OnPropertyChanging("FlgSaldog");
                    this._flgSaldog = value;
                    OnPropertyChanged("FlgSaldog");
			    }
			}
			get { return this._flgSaldog; }
		}
		/// <summary>
		/// Proprietà FlgValutaest
		/// PropertyName=FlgValutaest;EntityPropertyName=FlgValutaest;DomainProperty=FlgValutaest;ColumnName=CG24_FLGVALUTAEST;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte FlgValutaest 
		{
			set
			{
			    if (!Object.Equals(value, this._flgValutaest))
			    {
                    OnPropertyChanging("FlgValutaest");
                    this._flgValutaest = value;
                    OnPropertyChanged("FlgValutaest");
			    }
			}
			get { return this._flgValutaest; }
		}
		/// <summary>
		/// Proprietà GestisciCliFor
		/// PropertyName=GestisciCliFor;EntityPropertyName=GestisciCliFor;DomainProperty=GestisciCliFor;ColumnName=<NO COLUMN>;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		public System.Nullable<System.Boolean> GestisciCliFor 
		{
			set
			{
			    // A nullable Boolean with three states. The explicit
			    // IContoPDCContract.GestisciCliFor reads null and false alike as false, and that
			    // value is what ValidateImplementation, ExtendEquals and ExtendGetHashCode branch
			    // on. Assigning null while null is stored raises nothing, since
			    // Object.Equals(null, null) is true.
			    if (!Object.Equals(value, this._gestisciCliFor))
			    {
                    OnPropertyChanging("GestisciCliFor");
                    this._gestisciCliFor = value;
                    OnPropertyChanged("GestisciCliFor");
			    }
			}
			get { return this._gestisciCliFor; }
		}
		/// <summary>
		/// Proprietà GruppoCg10
		/// PropertyName=GruppoCg10;EntityPropertyName=GruppoCg10;DomainProperty=GruppoCg10;ColumnName=CG24_GRUPPO_CG10;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal GruppoCg10 
		{
			// The setter is internal, so from outside the assembly GruppoCg10 changes only through
			// the GruppoPdcCG setter or through ContoPdcCGKey.GruppoCg10 on a key owned by this
			// entity. Like Conto, it feeds Equals, GetHashCode and the key.
			internal set
			{
			    if (!Object.Equals(value, this._gruppoCg10))
			    {
                    OnPropertyChanging("GruppoCg10");
                    this._gruppoCg10 = value;
                    OnPropertyChanged("GruppoCg10");
			    }
			}
			get { return this._gruppoCg10; }
		}
		/// <summary>
		/// Proprietà Idconto
		/// PropertyName=Idconto;EntityPropertyName=Idconto;DomainProperty=Idconto;ColumnName=CG24_IDCONTO;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(18, 0)]
		public System.Decimal Idconto 
		{
			// Idconto takes no part in equality or the key; in this class its value is read only
			// when PostSet_Descr passes it to DescrizioniLinguaCGHelper after Descr changes.
			set
			{
			    if (!Object.Equals(value, this._idconto))
			    {
                    OnPropertyChanging("Idconto");
                    this._idconto = value;
                    OnPropertyChanged("Idconto");
			    }
			}
			get { return this._idconto; }
		}
		/// <summary>
		/// Proprietà IdEntityWithDescriptions
		/// PropertyName=IdEntityWithDescriptions;EntityPropertyName=IdEntityWithDescriptions;DomainProperty=IdEntityWithDescriptions;ColumnName=<NO COLUMN>;
		/// </summary>
		[DataMember()]
		public System.Nullable<System.Int32> IdEntityWithDescriptions 
		{
			private set
			{
			    // The setter is private. In this class the constructor sets the backing field to 0
			    // directly, which bypasses this path, and PostSet_Descr passes the value on to the
			    // description helper.
			    if (!Object.Equals(value, this._idEntityWithDescriptions))
			    {
                    OnPropertyChanging("IdEntityWithDescriptions");
                    this._idEntityWithDescriptions = value;
                    OnPropertyChanged("IdEntityWithDescriptions");
			    }
			}
			get { return this._idEntityWithDescriptions; }
		}
		/// <summary>
		/// Proprietà IdmediaCg99
		/// PropertyName=IdmediaCg99;EntityPropertyName=IdmediaCg99;DomainProperty=IdmediaCg99;ColumnName=CG24_IDMEDIA_CG99;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(12, 0)]
		public Nullable<System.Decimal> IdmediaCg99 
		{
			set
			{
			    if (!Object.Equals(value, this._idmediaCg99))
			    {
                    OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
			    }
			}
			get { return this._idmediaCg99; }
		}
		/// <summary>
		/// Proprietà IndAttpasspor
		/// PropertyName=IndAttpasspor;EntityPropertyName=IndAttpasspor;DomainProperty=IndAttpasspor;ColumnName=CG24_INDATTPASSPOR;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaAttivoPassivoCG")]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte IndAttpasspor 
		{
			set
			{
			    // Ind* values are plain bytes; the allowed set for each comes from the named range
			    // in its RangeOfValuesAttribute, while the setter itself stores any byte.
			    if (!Object.Equals(value, this._indAttpasspor))
			    {
                    OnPropertyChanging("IndAttpasspor");
                    this._indAttpasspor = value;
                    OnPropertyChanged("IndAttpasspor");
			    }
			}
			get { return this._indAttpasspor; }
		}
		/// <summary>
		/// Proprietà IndContoricav
		/// PropertyName=IndContoricav;EntityPropertyName=IndContoricav;DomainProperty=IndContoricav;ColumnName=CG24_INDCONTORICAV;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaContoRicavoCG")]
		public System.Byte IndContoricav 
		{
			set
			{
			    if (!Object.Equals(value, this._indContoricav))
			    {
                    OnPropertyChanging("IndContoricav");
                    this._indContoricav = value;
                    OnPropertyChanged("IndContoricav");
			    }
			}
			get { return this._indContoricav; }
		}
		/// <summary>
		/// Proprietà IndCosvend
		/// PropertyName=IndCosvend;EntityPropertyName=IndCosvend;DomainProperty=IndCosvend;ColumnName=CG24_INDCOSVEND;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaContoCosvendCG")]
		public System.Byte IndCosvend 
		{
			set
			{
			    if (!Object.Equals(value, this._indCosvend))
			    {
                    OnPropertyChanging("IndCosvend");
                    this._indCosvend = value;
                    OnPropertyChanged("IndCosvend");
			    }
			}
			get { return this._indCosvend; }
		}
		/// <summary>
		/// Proprietà IndDaav
		/// PropertyName=IndDaav;EntityPropertyName=IndDaav;DomainProperty=IndDaav;ColumnName=CG24_INDDAAV;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaDareAvereCG")]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte IndDaav 
		{
			set
			{
			    if (!Object.Equals(value, this._indDaav))
			    {
                    OnPropertyChanging("IndDaav");
                    this._indDaav = value;
                    OnPropertyChanged("IndDaav");
			    }
			}
			get { return this._indDaav; }
		}
		/// <summary>
		/// Proprietà IndDaavec
		/// PropertyName=IndDaavec;EntityPropertyName=IndDaavec;DomainProperty=IndDaavec;ColumnName=CG24_INDDAAVEC;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaDareAvereCG")]
		public System.Byte IndDaavec 
		{
			set
			{
			    if (!Object.Equals(value, this._indDaavec))
			    {
                    OnPropertyChanging("IndDaavec");
                    this._indDaavec = value;
                    OnPropertyChanged("IndDaavec");
			    }
			}
			get { return this._indDaavec; }
		}
		/// <summary>
		/// Proprietà IndLivchius
		/// PropertyName=IndLivchius;EntityPropertyName=IndLivchius;DomainProperty=IndLivchius;ColumnName=CG24_INDLIVCHIUS;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Byte IndLivchius 
		{
			set
			{
			    if (!Object.Equals(value, this._indLivchius))
			    {
                    OnPropertyChanging("IndLivchius");
                    this._indLivchius = value;
                    OnPropertyChanged("IndLivchius");
			    }
			}
			get { return this._indLivchius; }
		}
		/// <summary>
		/// Proprietà IndTipoconto
		/// PropertyName=IndTipoconto;EntityPropertyName=IndTipoconto;DomainProperty=IndTipoconto;ColumnName=CG24_INDTIPOCONTO;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="TipologiaContoRiclCG")]
		public System.Byte IndTipoconto 
		{
			set
			{
			    if (!Object.Equals(value, this._indTipoconto))
			    {
                    OnPropertyChanging("IndTipoconto");
                    this._indTipoconto = value;
                    OnPropertyChanged("IndTipoconto");
			    }
			}
			get { return this._indTipoconto; }
		}
		/// <summary>
		/// Proprietà Lastchange
		/// PropertyName=Lastchange;EntityPropertyName=Lastchange;DomainProperty=Lastchange;ColumnName=CG24_LASTCHANGE;
		/// </summary>
		[DataMember()]
		public Nullable<System.DateTime> Lastchange 
		{
			set
			{
			    // DateTime equality compares ticks only and ignores Kind, so assigning the same
			    // instant with a different Kind counts as no change and the stored Kind is kept.
			    if (!Object.Equals(value, this._lastchange))
			    {
                    OnPropertyChanging("Lastchange");
                    this._lastchange = value;
                    OnPropertyChanged("Lastchange");
			    }
			}
			get { return this._lastchange; }
		}
		/// <summary>
		/// Proprietà Percindeduc
		/// PropertyName=Percindeduc;EntityPropertyName=Percindeduc;DomainProperty=Percindeduc;ColumnName=CG24_PERCINDEDUC;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 2)]
		public Nullable<System.Decimal> Percindeduc 
		{
			set
			{
			    // Decimal equality makes 22.5 and 22.50 equal, so reassigning a percentage that
			    // differs only by trailing zeros keeps the old representation and fires no events.
			    if (!Object.Equals(value, this._percindeduc))
			    {
                    OnPropertyChanging("Percindeduc");
                    this._percindeduc = value;
                    OnPropertyChanged("Percindeduc");
			    }
			}
			get { return this._percindeduc; }
		}
		/// <summary>
		/// Proprietà Percindetra
		/// PropertyName=Percindetra;EntityPropertyName=Percindetra;DomainProperty=Percindetra;ColumnName=CG24_PERCINDETRA;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 2)]
		public Nullable<System.Decimal> Percindetra 
		{
			set
			{
			    if (!Object.Equals(value, this._percindetra))
			    {
                    OnPropertyChanging("Percindetra");
                    this._percindetra = value;
                    OnPropertyChanged("Percindetra");
			    }
			}
			get { return this._percindetra; }
		}
		/// <summary>
		/// Proprietà Soccomodo
		/// PropertyName=Soccomodo;EntityPropertyName=Soccomodo;DomainProperty=Soccomodo;ColumnName=CG24_SOCCOMODO;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public Nullable<System.Decimal> Soccomodo 
		{
			set
			{
			    if (!Object.Equals(value, this._soccomodo))
			    {
                    OnPropertyChanging("Soccomodo");
                    this._soccomodo = value;
                    OnPropertyChanged("Soccomodo");
			    }
			}
			get { return this._soccomodo; }
		}
		/// <summary>
		/// Proprietà Suddconti
		/// PropertyName=Suddconti;EntityPropertyName=Suddconti;DomainProperty=Suddconti;ColumnName=CG24_SUDDCONTI;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal Suddconti 
		{
			set
			{
			    if (!Object.Equals(value, this._suddconti))
			    {
                    OnPropertyChanging("Suddconti");
                    this._suddconti = value;
                    OnPropertyChanged("Suddconti");
			    }
			}
			get { return this._suddconti; }
		}
		/// <summary>
		/// Proprietà Suddcontirsm
		/// PropertyName=Suddcontirsm;EntityPropertyName=Suddcontirsm;DomainProperty=Suddcontirsm;ColumnName=CG24_SUDDCONTIRSM;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal Suddcontirsm 
		{
			set
			{
			    if (!Object.Equals(value, this._suddcontirsm))
			    {
                    OnPropertyChanging("Suddcontirsm");
                    this._suddcontirsm = value;
                    OnPropertyChanged("Suddcontirsm");
			    }
			}
			get { return this._suddcontirsm; }
		}
		/// <summary>
		/// Proprietà Suddprof
		/// PropertyName=Suddprof;EntityPropertyName=Suddprof;DomainProperty=Suddprof;ColumnName=CG24_SUDDPROF;
		/// </summary>
		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal Suddprof 
		{
			set
			{
			    if (!Object.Equals(value, this._suddprof))
			    {
                    OnPropertyChanging("Suddprof");
                    this._suddprof = value;
                    OnPropertyChanged("Suddprof");
			    }
			}
			get { return this._suddprof; }
		}

		/// <summary>
		/// Hides the base CurrentKey with a typed version. It reads the key through the
		/// IEntityWithKey interface and casts it; the cast throws InvalidCastException unless that
		/// key is a ContoPdcCGKey, the type both CreateKey overloads return, and a null key comes
		/// back as null.
		/// </summary>
		public new ContoPdcCG.ContoPdcCGKey CurrentKey
        {
            get
            {
                return (ContoPdcCG.ContoPdcCGKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        #endregion

        #region Internal Relations Properties

        [InternalMultipleRelation()]
        [DataMember()]
        public DescrizioneLinguaCGSet DescrizioniLingua
        {
            get
            {
                // The getter creates the set on first read when the field is still null and
                // registers it, so this property never returns null. The constructor normally
                // fills the field through the setter first, so this branch covers only instances
                // where the field is still null.
                if (this._descrizioniLingua == null)
                {
                    this._descrizioniLingua = new DescrizioneLinguaCGSet(this);
                    AddChildrenCollection(this._descrizioniLingua);
                }
                return this._descrizioniLingua;
            }
            internal set
            {
                if (!Object.Equals(value, this._descrizioniLingua))
                {
                    OnPropertyChanging("DescrizioniLingua");
                    // The outgoing set is unregistered before the new one is registered, so the
                    // entity does not keep both as child collections.
                    if (this._descrizioniLingua != null)
                    {
                        RemoveChildrenCollection(this._descrizioniLingua);
                    }
                    this._descrizioniLingua = value;
                    AddChildrenCollection(this._descrizioniLingua);
                    OnPropertyChanged("DescrizioniLingua");
                }
            }
        }

        #endregion

        #region External Relations Properties

        /// <summary>
        /// Proprietà esterna GruppoPdcCG
        /// </summary>
        [ExternalRelation()]
        [DataMember()]
        [SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
        public GruppoPdcCG GruppoPdcCG
        {
            get { return this._gruppoPdcCG; }
            set
            {
                if(!Object.Equals(value, this._gruppoPdcCG))
                {
                    OnPropertyChanging("GruppoPdcCG");
                    this._gruppoPdcCG = value;
                    // GruppoCg10 is rewritten between this property's changing and changed events,
                    // so the GruppoCg10 event pair fires nested inside them. Example: assigning a
                    // GruppoPdcCG whose Gruppo is 3 sets GruppoCg10 to 3, which changes this
                    // entity's hash code and key.
                    if (value != null)
                    {
                        // The (Decimal) cast unboxes the object returned by GetPropertyValue, so
                        // it throws InvalidCastException unless that object is a boxed Decimal (a
                        // boxed Int32 3 fails even though the value fits) and
                        // NullReferenceException if it is null.
                        GruppoCg10 = (Decimal)this.GruppoPdcCG.GetPropertyValue("Gruppo");
                    }
                    else
                    {
                        // Clearing the relation resets GruppoCg10 to 0, so a cleared entity's key
                        // and hash use group 0.
                        GruppoCg10 = 0;
                    }
                    OnPropertyChanged("GruppoPdcCG");
                }
            }
        }

        /// <summary>
        /// Imposta la relazione esterna GruppoPdcCG partendo dalla chiave
        /// </summary>
        public void SetExternal_GruppoPdcCG_FromKey(GruppoPdcCG.GruppoPdcCGKey externalKey)
        {
            // Passes the key to the base LoadExternal under the name "GruppoPdcCG", the same
            // string as the property name and Informations.GruppoPdcCG; keep the three in step
            // when renaming.
            LoadExternal("GruppoPdcCG", externalKey);
        }

        #endregion

        #region Equals and hashcode

		/// <summary>
		/// Equality runs four checks in order and stops at the first failure: base.Equals, then
		/// Conto and GruppoCg10, then CustomEqualityEvaluationForAddedItems, then ExtendEquals.
		/// </summary>
		public override Boolean Equals(Object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			// The direct cast throws InvalidCastException for any obj that is not a ContoPdcCG, so
			// this line depends on base.Equals having already returned false for such objects.
			ContoPdcCG c = (ContoPdcCG)obj;
			// Conto is compared ordinally and case-sensitively, GruppoCg10 with Decimal equality.
			// Example: Conto "0100000001" in group 1 is not equal to Conto "0100000001" in group
			// 2.
			if (!(Object.Equals(this.Conto, c.Conto) && Object.Equals(this.GruppoCg10, c.GruppoCg10)))
			{
				return false;
			}
            if (!CustomEqualityEvaluationForAddedItems(c))
            {
                return false;
            }
            // ContoPdcCG itself implements ICanExtendEntityEquals<ContoPdcCG>, so this as-cast
            // never yields null and ExtendEquals always runs; with GestisciCliFor off on this
            // side, it returns true whatever the other entity's CliFor is.
            ICanExtendEntityEquals<ContoPdcCG> localObj = this as ICanExtendEntityEquals<ContoPdcCG>;
            return localObj == null || localObj.ExtendEquals(c);
		}

		public override Int32 GetHashCode()
		{
			// Combines the parts by XOR: the hash of Conto (0 when Conto is null), the hash of
			// GruppoCg10, then ExtendGetHashCode, which is 0 unless GestisciCliFor is true and
			// CliFor is set.
			Int32 hashCode = (this.Conto != null ? this.Conto.GetHashCode() : 0) ^ this.GruppoCg10.GetHashCode();
            ICanExtendEntityEquals<ContoPdcCG> localObj = this as ICanExtendEntityEquals<ContoPdcCG>;
			return (localObj == null) ? hashCode : hashCode ^ localObj.ExtendGetHashCode();
		}

		public static Boolean operator == (ContoPdcCG obj, ContoPdcCG other)
		{
			// Casting to Object makes the null checks use reference comparison instead of calling
			// this operator again. A non-null left side delegates to Equals, even when other is
			// null; a null left side is equal only to a null right side.
			return (Object)obj != null ? obj.Equals(other) : (Object)other == null;
		}
		public static Boolean operator != (ContoPdcCG obj, ContoPdcCG other)
		{
			return !(obj == other);
		}

		#endregion

        #region Key management

        public override IEntityKey CreateKey()
        {
            // Both overloads build a ContoPdcCGKey, which is the type the typed CurrentKey cast
            // expects. This one makes a key without an entity.
            return new ContoPdcCG.ContoPdcCGKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The cast throws InvalidCastException if currentEntity is any other entity type.
            return new ContoPdcCG.ContoPdcCGKey((ContoPdcCG)currentEntity);
        }

        /// <summary>
        /// Key made of Conto and GruppoCg10, the same pair Equals compares. Each property works in
        /// two modes: while EntityOwner is null it reads and writes its private field; once
        /// EntityOwner is set, reads come from the owning entity and writes go to both the field
        /// and the entity's property, raising the entity's change events.
        /// </summary>
        [DataContract(IsReference = true)]
		public class ContoPdcCGKey : BaseKey
    	{
			private System.String _conto;
			private System.Decimal _gruppoCg10;

        	public ContoPdcCGKey()
        	{}
        	
        	/// <summary>
        	/// Hands the entity to BaseKey; the private fields keep their defaults (null and 0), so
        	/// this key reports the entity's values only through EntityOwner.
        	/// </summary>
        	public ContoPdcCGKey(ContoPdcCG currentEntity) : base(currentEntity)
        	{}

			#region Key Properties

			/// <summary>
			/// Data Member del campo Conto
			/// </summary>
			[DataMember()]
            public System.String Conto
   		    {
   		        get
   		        {
					if(this.EntityOwner != null)
					{
   		                return ((ContoPdcCG)this.EntityOwner).Conto;
					}
   	      		    return this._conto;
               }
   		        set
   		        {
   		        	// The private field is written even when an owner exists, so if EntityOwner is
   		        	// later cleared the key reports the last value written through it, not the
   		        	// entity's current Conto.
   		        	this._conto = value;
					if(this.EntityOwner != null)
					{
						((ContoPdcCG)this.EntityOwner).Conto = value;
					}
      	      	}
      	    }
			/// <summary>
			/// Data Member del campo GruppoCg10
			/// </summary>
			[DataMember()]
            public System.Decimal GruppoCg10
   		    {
   		        get
   		        {
					if(this.EntityOwner != null)
					{
   		                return ((ContoPdcCG)this.EntityOwner).GruppoCg10;
					}
   	      		    return this._gruppoCg10;
               }
   		        set
   		        {
   		        	// Writing through the key reaches the entity's internal GruppoCg10 setter,
   		        	// which does not touch GruppoPdcCG, so the number and the related object can
   		        	// then differ until GruppoPdcCG is assigned again.
   		        	this._gruppoCg10 = value;
					if(this.EntityOwner != null)
					{
						((ContoPdcCG)this.EntityOwner).GruppoCg10 = value;
					}
      	      	}
      	    }
		
			#endregion
		}

        #endregion

        #region Fields

		/// <summary>
		/// Backing fields for the properties above; the setters write them only after the
		/// Object.Equals check, while the constructor and the DescrizioniLingua getter write their
		/// fields directly.
		/// </summary>
		private IClienteFornitoreContract _cliFor;
		private Nullable<System.Decimal> _codiceCg22;
		private Nullable<System.Decimal> _codiceCgc0;
		private System.String _codiceMastroCliente;
		private System.String _codiceMastroFornitore;
		private System.Byte _cogeprogeAbil;
		private System.Byte _cogeprogeAttivita;
		private System.Byte _cogeprogeMateriali;
		private System.Byte _cogeprogeNodo;
		private System.Byte _cogeprogeSpese;
		private System.String _conto;
		private System.String _contoape;
		private System.String _contochiu;
		private System.String _contocrsosp;
		private System.String _contoratatt;
		private System.String _contoratpass;
		private System.String _contorisatt;
		private System.String _contorispass;
		private System.String _descr;
		private System.Byte _flgAggfatt;
		private System.Byte _flgBilconsattpassdist;
		private System.Byte _flgContoimm;
		private System.Byte _flgGesec;
		private System.Byte _flgGespor;
		private System.Byte _flgIntercompany;
		private System.Decimal _flgOpnonfin;
		private System.Byte _flgRaganal;
		private System.Byte _flgRarp;
		private System.Byte _flgSaldog;
		private System.Byte _flgValutaest;
		private Nullable<System.Boolean> _gestisciCliFor;
		private System.Decimal _gruppoCg10;
		private System.Decimal _idconto;
		private System.Nullable<System.Int32> _idEntityWithDescriptions;
		private Nullable<System.Decimal> _idmediaCg99;
		private System.Byte _indAttpasspor;
		private System.Byte _indContoricav;
		private System.Byte _indCosvend;
		private System.Byte _indDaav;
		private System.Byte _indDaavec;
		private System.Byte _indLivchius;
		private System.Byte _indTipoconto;
		private Nullable<System.DateTime> _lastchange;
		private Nullable<System.Decimal> _percindeduc;
		private Nullable<System.Decimal> _percindetra;
		private Nullable<System.Decimal> _soccomodo;
		private System.Decimal _suddconti;
		private System.Decimal _suddcontirsm;
		private System.Decimal _suddprof;
		/// <summary>
		/// Created by the DescrizioniLingua getter when still null.
		/// </summary>
		private DescrizioneLinguaCGSet _descrizioniLingua;
		/// <summary>
		/// Holds the related object; GruppoCg10 keeps its own copy of the related Gruppo value,
		/// taken when this field is assigned.
		/// </summary>
		private GruppoPdcCG _gruppoPdcCG;
		#endregion
               
        #region Metodi override

        /// <summary>
        /// Adds account rules after base validation: the length of Conto, then whether a CliFor may
        /// or must be attached, judged from GestisciCliFor, from the two-character prefix of Conto
        /// compared with CodiceMastroCliente and CodiceMastroFornitore, and from the numeric value
        /// of the rest of Conto. Each failure found here adds a ValidationResult before returning
        /// false; a base failure returns false with only what the base added.
        /// </summary>
        protected override Boolean ValidateImplementation(ValidationContext validationContext, ICollection<ValidationResult> validationResults)
        {
            Boolean result = base.ValidateImplementation(validationContext, validationResults);

            // Returning early keeps the rules below from running on an entity the base already
            // rejected.
            if (!result)
                return false;

            // Only a minimum is checked here: null, empty or shorter than Length (10) fails, so
            // "01234" is rejected; the upper bound is left to MaxTextLengthAttribute(10). Passing
            // this check also guarantees the Substring calls below have at least 10 characters to
            // work on.
            if (String.IsNullOrEmpty(this.Conto) || (this.Conto.Length < ContoPdcCG.Length))
            {
                validationResults.Add(new ValidationResult(String.Format("La lunghezza del Conto deve essere {0}.", ContoPdcCG.Length)));

                return false;
            }

            // With GestisciCliFor null or false, the entity is valid only if CliFor is null, and
            // the prefix rules below are skipped.
            if (!((IContoPDCContract)this).GestisciCliFor)
            {
                if (this.CliFor != null)
                {
                    validationResults.Add(new ValidationResult("Un ContoPDC non può avere associata un'entità ClienteFornitore con flag GestisciCliFor disabilitato."));
                }

                return this.CliFor == null;
            }

            // Example: Conto "0500000042" gives the prefix "05"; if CodiceMastroCliente is "05",
            // isMastroClienti is true.
            String currentMastroCode = this.Conto.Substring(0, 2);
            Boolean isMastroClienti = currentMastroCode == this.CodiceMastroCliente;
            Boolean isMastroFornitori = currentMastroCode == this.CodiceMastroFornitore;

            // A prefix that matches neither code allows no CliFor, and a null CliFor passes
            // without further checks.
            if (!isMastroClienti && !isMastroFornitori)
            {
                if (this.CliFor != null)
                {
                    validationResults.Add(new ValidationResult("Impossibile associare un'entità ClienteFornitore senza i CodiciMastro specificati."));
                }

                return this.CliFor == null;
            }

            // Everything after the prefix, with leading zeros removed, becomes a number. Example:
            // "0500000042" gives "00000042", then "42", then 42; "0500000000" leaves an empty
            // string, which is taken as 0 instead of being parsed. Convert.ToDecimal parses with
            // the current culture and throws FormatException if the remainder is not numeric, for
            // instance when Conto holds letters.
            String currentInterno = this.Conto.Substring(2, this.Conto.Length - 2).TrimStart(new Char[] { '0' });
            Decimal currentInternoDec = String.IsNullOrEmpty(currentInterno) ? 0 : Convert.ToDecimal(currentInterno);

            // With no CliFor attached, only the all-zero remainder is allowed: "0500000000"
            // passes, "0500000042" fails.
            if (this.CliFor == null)
            {
                // Se non ho specificato un'entità ed il conto non è zero...
                if (currentInternoDec > 0)
                {
                    validationResults.Add(new ValidationResult("Entità ClienteFornitore non specificata."));

                    return false;
                }
            }
            else
            {
                // TipoCf 0 must pair with a prefix matching CodiceMastroCliente, and TipoCf 1 with
                // one matching CodiceMastroFornitore; any other TipoCf value passes both checks.
                Decimal cliForTipoCf = this.CliFor.TipoCf;

                // Se l'entità è un cliente, il conto dev'essere un mastro clienti.
                if (cliForTipoCf == 0 && !isMastroClienti)
                {
                    validationResults.Add(new ValidationResult("Il Conto è un Mastro Fornitore ma l'entità associata è un Cliente."));

                    return false;
                }

                // Se l'entità è un fornitore, il conto dev'essere un mastro fornitori.
                if (cliForTipoCf == 1 && !isMastroFornitori)
                {
                    validationResults.Add(new ValidationResult("Il Conto è un Mastro Cliente ma l'entità associata è un Fornitore."));

                    return false;
                }
            }

            // Reached only when every rule above held; a CliFor on a matching mastro passes
            // whatever the remainder of Conto is.
            return true;
        }

        #endregion
        #region Resgion Metodi Parziali

        /// <summary>
        /// Column-name constants for table CG24_TABPDC, one per mapped property; CliFor,
        /// CodiceMastroCliente, CodiceMastroFornitore, GestisciCliFor, IdEntityWithDescriptions and
        /// the two relation properties have no entry.
        /// </summary>
        public static class DatabaseInformations
        {
            public const String TableName = "CG24_TABPDC";
            public const String CodiceCg22 = "CG24_CODICE_CG22";
            public const String CodiceCgc0 = "CG24_CODICE_CGC0";
            public const String CogeprogeAbil = "CG24_COGEPROGE_ABIL";
            public const String CogeprogeAttivita = "CG24_COGEPROGE_ATTIVITA";
            public const String CogeprogeMateriali = "CG24_COGEPROGE_MATERIALI";
            public const String CogeprogeNodo = "CG24_COGEPROGE_NODO";
            public const String CogeprogeSpese = "CG24_COGEPROGE_SPESE";
            public const String Conto = "CG24_CONTO";
            public const String Contoape = "CG24_CONTOAPE";
            public const String Contochiu = "CG24_CONTOCHIU";
            public const String Contocrsosp = "CG24_CONTOCRSOSP";
            public const String Contoratatt = "CG24_CONTORATATT";
            public const String Contoratpass = "CG24_CONTORATPASS";
            public const String Contorisatt = "CG24_CONTORISATT";
            public const String Contorispass = "CG24_CONTORISPASS";
            public const String Descr = "CG24_DESCR";
            public const String FlgAggfatt = "CG24_FLGAGGFATT";
            public const String FlgBilconsattpassdist = "CG24_FLGBILCONSATTPASSDIST";
            public const String FlgContoimm = "CG24_FLGCONTOIMM";
            public const String FlgGesec = "CG24_FLGGESEC";
            public const String FlgGespor = "CG24_FLGGESPOR";
            public const String FlgIntercompany = "CG24_FLGINTERCOMPANY";
            public const String FlgOpnonfin = "CG24_FLGOPNONFIN";
            public const String FlgRaganal = "CG24_FLGRAGANAL";
            public const String FlgRarp = "CG24_FLGRARP";
            public const String FlgSaldog = "CG24_FLGSALDOG";
            public const String FlgValutaest = "CG24_FLGVALUTAEST";
            public const String GruppoCg10 = "CG24_GRUPPO_CG10";
            public const String Idconto = "CG24_IDCONTO";
            public const String IdmediaCg99 = "CG24_IDMEDIA_CG99";
            public const String IndAttpasspor = "CG24_INDATTPASSPOR";
            public const String IndContoricav = "CG24_INDCONTORICAV";
            public const String IndCosvend = "CG24_INDCOSVEND";
            public const String IndDaav = "CG24_INDDAAV";
            public const String IndDaavec = "CG24_INDDAAVEC";
            public const String IndLivchius = "CG24_INDLIVCHIUS";
            public const String IndTipoconto = "CG24_INDTIPOCONTO";
            public const String Lastchange = "CG24_LASTCHANGE";
            public const String Percindeduc = "CG24_PERCINDEDUC";
            public const String Percindetra = "CG24_PERCINDETRA";
            public const String Soccomodo = "CG24_SOCCOMODO";
            public const String Suddconti = "CG24_SUDDCONTI";
            public const String Suddcontirsm = "CG24_SUDDCONTIRSM";
            public const String Suddprof = "CG24_SUDDPROF";
        }

        /// <summary>
        /// Property-name constants that match the strings the setters pass to OnPropertyChanging
        /// and OnPropertyChanged, plus the entity and entity-set names; they also cover the
        /// unmapped and relation properties that DatabaseInformations leaves out.
        /// </summary>
        public static class Informations
        {
            public const String EntityName = "ContoPdcCG";
            public const String EntitySetName = "ContoPdcCGSet";
            public const String CliFor = "CliFor";
            public const String CodiceCg22 = "CodiceCg22";
            public const String CodiceCgc0 = "CodiceCgc0";
            public const String CodiceMastroCliente = "CodiceMastroCliente";
            public const String CodiceMastroFornitore = "CodiceMastroFornitore";
            public const String CogeprogeAbil = "CogeprogeAbil";
            public const String CogeprogeAttivita = "CogeprogeAttivita";
            public const String CogeprogeMateriali = "CogeprogeMateriali";
            public const String CogeprogeNodo = "CogeprogeNodo";
            public const String CogeprogeSpese = "CogeprogeSpese";
            public const String Conto = "Conto";
            public const String Contoape = "Contoape";
            public const String Contochiu = "Contochiu";
            public const String Contocrsosp = "Contocrsosp";
            public const String Contoratatt = "Contoratatt";
            public const String Contoratpass = "Contoratpass";
            public const String Contorisatt = "Contorisatt";
            public const String Contorispass = "Contorispass";
            public const String Descr = "Descr";
            public const String FlgAggfatt = "FlgAggfatt";
            public const String FlgBilconsattpassdist = "FlgBilconsattpassdist";
            public const String FlgContoimm = "FlgContoimm";
            public const String FlgGesec = "FlgGesec";
            public const String FlgGespor = "FlgGespor";
            public const String FlgIntercompany = "FlgIntercompany";
            public const String FlgOpnonfin = "FlgOpnonfin";
            public const String FlgRaganal = "FlgRaganal";
            public const String FlgRarp = "FlgRarp";
            public const String FlgSaldog = "FlgSaldog";
            public const String FlgValutaest = "FlgValutaest";
            public const String GestisciCliFor = "GestisciCliFor";
            public const String GruppoCg10 = "GruppoCg10";
            public const String Idconto = "Idconto";
            public const String IdEntityWithDescriptions = "IdEntityWithDescriptions";
            public const String IdmediaCg99 = "IdmediaCg99";
            public const String IndAttpasspor = "IndAttpasspor";
            public const String IndContoricav = "IndContoricav";
            public const String IndCosvend = "IndCosvend";
            public const String IndDaav = "IndDaav";
            public const String IndDaavec = "IndDaavec";
            public const String IndLivchius = "IndLivchius";
            public const String IndTipoconto = "IndTipoconto";
            public const String Lastchange = "Lastchange";
            public const String Percindeduc = "Percindeduc";
            public const String Percindetra = "Percindetra";
            public const String Soccomodo = "Soccomodo";
            public const String Suddconti = "Suddconti";
            public const String Suddcontirsm = "Suddcontirsm";
            public const String Suddprof = "Suddprof";
            public const String DescrizioniLingua = "DescrizioniLingua";
            public const String GruppoPdcCG = "GruppoPdcCG";
        }
        #endregion
    }
}
