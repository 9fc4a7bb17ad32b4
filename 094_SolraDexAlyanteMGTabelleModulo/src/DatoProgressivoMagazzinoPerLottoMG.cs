using System;
using System.ComponentModel.DataAnnotations;
using System.Data.SqlClient;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Services.Providers;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// The Class which represents the Entity DatoProgressivoMagazzinoPerLottoMG.
	/// </summary>
    [MetadataType(typeof(DatoProgressivoMagazzinoPerLottoMG_Validations))]
    [DataContract(IsReference = true)]
	public class DatoProgressivoMagazzinoPerLottoMG : BaseEntity, IEntityWithTypedKey<DatoProgressivoMagazzinoPerLottoMG.DatoProgressivoMagazzinoPerLottoMGKey>
	{
		 #region Properties
        /// <summary>
        /// Marker class that hold the database informations (dbname, tablename, columnnames) for the DatoProgressivoMagazzinoPerLottoMG entity.
        /// </summary>
        public static class DatabaseInformations
        {  
            /// <summary>
            /// Constant for TableName.
            /// </summary>
            public const string TableName = "MG7I_PROGQTAVARI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultaggcosul.
            /// </summary>
            public const string Dtultaggcosul = "MG7I_DTULTAGGCOSUL";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultaggpreve.
            /// </summary>
            public const string Dtultaggpreve = "MG7I_DTULTAGGPREVE";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultcar.
            /// </summary>
            public const string Dtultcar = "MG7I_DTULTCAR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultscar.
            /// </summary>
            public const string Dtultscar = "MG7I_DTULTSCAR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Id.
            /// </summary>
            public const string Id = "MG7I_ID";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.IdmediaCg99.
            /// </summary>
            public const string IdmediaCg99 = "MG7I_IDMEDIA_CG99";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qblocsped.
            /// </summary>
            public const string Qblocsped = "MG7I_QBLOCSPED";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaracq.
            /// </summary>
            public const string Qcaracq = "MG7I_QCARACQ";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarclavcli.
            /// </summary>
            public const string Qcarclavcli = "MG7I_QCARCLAVCLI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarclavfor.
            /// </summary>
            public const string Qcarclavfor = "MG7I_QCARCLAVFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaresorcli.
            /// </summary>
            public const string Qcaresorcli = "MG7I_QCARESORCLI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcargener.
            /// </summary>
            public const string Qcargener = "MG7I_QCARGENER";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarlib1.
            /// </summary>
            public const string Qcarlib1 = "MG7I_QCARLIB1";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarlib2.
            /// </summary>
            public const string Qcarlib2 = "MG7I_QCARLIB2";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaromag.
            /// </summary>
            public const string Qcaromag = "MG7I_QCAROMAG";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarprod.
            /// </summary>
            public const string Qcarprod = "MG7I_QCARPROD";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarsost.
            /// </summary>
            public const string Qcarsost = "MG7I_QCARSOST";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcartrasf.
            /// </summary>
            public const string Qcartrasf = "MG7I_QCARTRASF";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdacontr.
            /// </summary>
            public const string Qdacontr = "MG7I_QDACONTR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdaval.
            /// </summary>
            public const string Qdaval = "MG7I_QDAVAL";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdisponib.
            /// </summary>
            public const string Qdisponib = "MG7I_QDISPONIB";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qencdep.
            /// </summary>
            public const string Qencdep = "MG7I_QENCDEP";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qencnolo.
            /// </summary>
            public const string Qencnolo = "MG7I_QENCNOLO";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qentcrip.
            /// </summary>
            public const string Qentcrip = "MG7I_QENTCRIP";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qentcvis.
            /// </summary>
            public const string Qentcvis = "MG7I_QENTCVIS";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacatt.
            /// </summary>
            public const string Qgiacatt = "MG7I_QGIACATT";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiaceff.
            /// </summary>
            public const string Qgiaceff = "MG7I_QGIACEFF";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacfis.
            /// </summary>
            public const string Qgiacfis = "MG7I_QGIACFIS";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacini.
            /// </summary>
            public const string Qgiacini = "MG7I_QGIACINI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpclavfor.
            /// </summary>
            public const string Qimpclavfor = "MG7I_QIMPCLAVFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpcli.
            /// </summary>
            public const string Qimpcli = "MG7I_QIMPCLI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpprod.
            /// </summary>
            public const string Qimpprod = "MG7I_QIMPPROD";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qordfor.
            /// </summary>
            public const string Qordfor = "MG7I_QORDFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qordprod.
            /// </summary>
            public const string Qordprod = "MG7I_QORDPROD";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qpreimpcli.
            /// </summary>
            public const string Qpreimpcli = "MG7I_QPREIMPCLI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qpreimpfor.
            /// </summary>
            public const string Qpreimpfor = "MG7I_QPREIMPFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaclavcli.
            /// </summary>
            public const string Qscaclavcli = "MG7I_QSCACLAVCLI";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaclavfor.
            /// </summary>
            public const string Qscaclavfor = "MG7I_QSCACLAVFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscagener.
            /// </summary>
            public const string Qscagener = "MG7I_QSCAGENER";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscalib1.
            /// </summary>
            public const string Qscalib1 = "MG7I_QSCALIB1";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscalib2.
            /// </summary>
            public const string Qscalib2 = "MG7I_QSCALIB2";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaomagq.
            /// </summary>
            public const string Qscaomagq = "MG7I_QSCAOMAGQ";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaprod.
            /// </summary>
            public const string Qscaprod = "MG7I_QSCAPROD";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaresofor.
            /// </summary>
            public const string Qscaresofor = "MG7I_QSCARESOFOR";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscascart.
            /// </summary>
            public const string Qscascart = "MG7I_QSCASCART";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscasost.
            /// </summary>
            public const string Qscasost = "MG7I_QSCASOST";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscatrasf.
            /// </summary>
            public const string Qscatrasf = "MG7I_QSCATRASF";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaven.
            /// </summary>
            public const string Qscaven = "MG7I_QSCAVEN";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qusccrip.
            /// </summary>
            public const string Qusccrip = "MG7I_QUSCCRIP";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qusccvis.
            /// </summary>
            public const string Qusccvis = "MG7I_QUSCCVIS";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Quscdep.
            /// </summary>
            public const string Quscdep = "MG7I_QUSCDEP";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Quscnolo.
            /// </summary>
            public const string Quscnolo = "MG7I_QUSCNOLO";
           
		}


        /// <summary>
        /// Marker class that hold the user's information visible on the designer surface for the DatoProgressivoMagazzinoPerLottoMG entity.
        /// </summary>
         public static class Informations
        {
			/// <summary>
			/// These equal the class name and that name plus "Set". They are plain string
			/// constants, so renaming the class does not update them.
			/// </summary>
			public const string EntityName = "DatoProgressivoMagazzinoPerLottoMG";
			public const string EntitySetName = "DatoProgressivoMagazzinoPerLottoMGSet";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultaggcosul.
            /// </summary>
            public const string Dtultaggcosul = "Dtultaggcosul";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultaggpreve.
            /// </summary>
            public const string Dtultaggpreve = "Dtultaggpreve";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultcar.
            /// </summary>
            public const string Dtultcar = "Dtultcar";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Dtultscar.
            /// </summary>
            public const string Dtultscar = "Dtultscar";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Id.
            /// </summary>
            public const string Id = "Id";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.IdmediaCg99.
            /// </summary>
            public const string IdmediaCg99 = "IdmediaCg99";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qblocsped.
            /// </summary>
            public const string Qblocsped = "Qblocsped";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaracq.
            /// </summary>
            public const string Qcaracq = "Qcaracq";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarclavcli.
            /// </summary>
            public const string Qcarclavcli = "Qcarclavcli";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarclavfor.
            /// </summary>
            public const string Qcarclavfor = "Qcarclavfor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaresorcli.
            /// </summary>
            public const string Qcaresorcli = "Qcaresorcli";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcargener.
            /// </summary>
            public const string Qcargener = "Qcargener";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarlib1.
            /// </summary>
            public const string Qcarlib1 = "Qcarlib1";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarlib2.
            /// </summary>
            public const string Qcarlib2 = "Qcarlib2";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcaromag.
            /// </summary>
            public const string Qcaromag = "Qcaromag";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarprod.
            /// </summary>
            public const string Qcarprod = "Qcarprod";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcarsost.
            /// </summary>
            public const string Qcarsost = "Qcarsost";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qcartrasf.
            /// </summary>
            public const string Qcartrasf = "Qcartrasf";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdacontr.
            /// </summary>
            public const string Qdacontr = "Qdacontr";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdaval.
            /// </summary>
            public const string Qdaval = "Qdaval";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qdisponib.
            /// </summary>
            public const string Qdisponib = "Qdisponib";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qencdep.
            /// </summary>
            public const string Qencdep = "Qencdep";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qencnolo.
            /// </summary>
            public const string Qencnolo = "Qencnolo";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qentcrip.
            /// </summary>
            public const string Qentcrip = "Qentcrip";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qentcvis.
            /// </summary>
            public const string Qentcvis = "Qentcvis";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacatt.
            /// </summary>
            public const string Qgiacatt = "Qgiacatt";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiaceff.
            /// </summary>
            public const string Qgiaceff = "Qgiaceff";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacfis.
            /// </summary>
            public const string Qgiacfis = "Qgiacfis";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qgiacini.
            /// </summary>
            public const string Qgiacini = "Qgiacini";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpclavfor.
            /// </summary>
            public const string Qimpclavfor = "Qimpclavfor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpcli.
            /// </summary>
            public const string Qimpcli = "Qimpcli";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qimpprod.
            /// </summary>
            public const string Qimpprod = "Qimpprod";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qordfor.
            /// </summary>
            public const string Qordfor = "Qordfor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qordprod.
            /// </summary>
            public const string Qordprod = "Qordprod";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qpreimpcli.
            /// </summary>
            public const string Qpreimpcli = "Qpreimpcli";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qpreimpfor.
            /// </summary>
            public const string Qpreimpfor = "Qpreimpfor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaclavcli.
            /// </summary>
            public const string Qscaclavcli = "Qscaclavcli";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaclavfor.
            /// </summary>
            public const string Qscaclavfor = "Qscaclavfor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscagener.
            /// </summary>
            public const string Qscagener = "Qscagener";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscalib1.
            /// </summary>
            public const string Qscalib1 = "Qscalib1";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscalib2.
            /// </summary>
            public const string Qscalib2 = "Qscalib2";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaomagq.
            /// </summary>
            public const string Qscaomagq = "Qscaomagq";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaprod.
            /// </summary>
            public const string Qscaprod = "Qscaprod";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaresofor.
            /// </summary>
            public const string Qscaresofor = "Qscaresofor";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscascart.
            /// </summary>
            public const string Qscascart = "Qscascart";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscasost.
            /// </summary>
            public const string Qscasost = "Qscasost";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscatrasf.
            /// </summary>
            public const string Qscatrasf = "Qscatrasf";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qscaven.
            /// </summary>
            public const string Qscaven = "Qscaven";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qusccrip.
            /// </summary>
            public const string Qusccrip = "Qusccrip";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Qusccvis.
            /// </summary>
            public const string Qusccvis = "Qusccvis";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Quscdep.
            /// </summary>
            public const string Quscdep = "Quscdep";
			
            /// <summary>
            /// Constant for DatoProgressivoMagazzinoPerLottoMG.Quscnolo.
            /// </summary>
            public const string Quscnolo = "Quscnolo";
        }
		
        /// <summary>
        /// Registers the validation metadata type for DatoProgressivoMagazzinoPerLottoMG.
        /// </summary>
        static DatoProgressivoMagazzinoPerLottoMG()
        {
            // TypeDescriptor does not read MetadataTypeAttribute on its own. Registering
            // AssociatedMetadataTypeTypeDescriptionProvider makes the attributes declared in
            // DatoProgressivoMagazzinoPerLottoMG_Validations show up on this type's properties for
            // anything that reads them through TypeDescriptor. As a static constructor it runs
            // once per AppDomain, before the first instance is created or a static member is used.
            // Naming the type with typeof alone does not trigger it.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DatoProgressivoMagazzinoPerLottoMG), typeof(DatoProgressivoMagazzinoPerLottoMG_Validations)), typeof(DatoProgressivoMagazzinoPerLottoMG));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DatoProgressivoMagazzinoPerLottoMG"/> class.
        /// </summary>
        public DatoProgressivoMagazzinoPerLottoMG()
        {
        }
		
		private DateTime? _dtultaggcosul;
		
		/// <summary>
		/// Gets or sets the Dtultaggcosul property.
		/// Mapped to database column MG7I_DTULTAGGCOSUL.
		/// </summary>
        [DataMember]
		public DateTime? Dtultaggcosul
		{
			get
			{
				return _dtultaggcosul;
			}
			set
			{
				 // Each setter acts only on a real change. Object.Equals boxes both sides, and for
				 // the nullable dates two nulls count as equal, so writing null over null raises
				 // no events.
				 if (!Object.Equals(value, _dtultaggcosul)) 
				 {
					// Changing fires before the field is written, so handlers can still read the
					// old value. Changed fires after the new value is in place. Moving the
					// assignment outside this pair breaks that order for every listener.
					OnPropertyChanging("Dtultaggcosul");
					_dtultaggcosul = value;
					// The literal passed here must match the property name and its Informations
					// constant. The compiler does not check the string, so renaming a property
					// means changing the name, this literal, the one above and the constant
					// together.
					OnPropertyChanged("Dtultaggcosul");
				}
			}
		}
        
		
		
		
		
		private DateTime? _dtultaggpreve;
		
		/// <summary>
		/// Gets or sets the Dtultaggpreve property.
		/// Mapped to database column MG7I_DTULTAGGPREVE.
		/// </summary>
        [DataMember]
		public DateTime? Dtultaggpreve
		{
			get
			{
				return _dtultaggpreve;
			}
			set
			{
				 if (!Object.Equals(value, _dtultaggpreve)) 
				 {
					OnPropertyChanging("Dtultaggpreve");
					_dtultaggpreve = value;
					OnPropertyChanged("Dtultaggpreve");
				}
			}
		}
        
		
		
		
		
		private DateTime? _dtultcar;
		
		/// <summary>
		/// Gets or sets the Dtultcar property.
		/// Mapped to database column MG7I_DTULTCAR.
		/// </summary>
        [DataMember]
		public DateTime? Dtultcar
		{
			get
			{
				return _dtultcar;
			}
			set
			{
				 if (!Object.Equals(value, _dtultcar)) 
				 {
					OnPropertyChanging("Dtultcar");
					_dtultcar = value;
					OnPropertyChanged("Dtultcar");
				}
			}
		}
        
		
		
		
		
		private DateTime? _dtultscar;
		
		/// <summary>
		/// Gets or sets the Dtultscar property.
		/// Mapped to database column MG7I_DTULTSCAR.
		/// </summary>
        [DataMember]
		public DateTime? Dtultscar
		{
			get
			{
				return _dtultscar;
			}
			set
			{
				 if (!Object.Equals(value, _dtultscar)) 
				 {
					OnPropertyChanging("Dtultscar");
					_dtultscar = value;
					OnPropertyChanged("Dtultscar");
				}
			}
		}
        
		
		
		
		
		/// <summary>
		/// Id is settable and drives both Equals and GetHashCode. Changing it while the record sits
		/// in a HashSet or as a Dictionary key leaves it filed under its old hash.
		/// decimal.GetHashCode follows value equality, so 5m and 5.00m hash alike. A new instance
		/// holds Id 0 until set, because decimal has no null.
		/// </summary>
		private decimal _id;
		
		/// <summary>
		/// Gets or sets the Id property.
		/// Mapped to database column MG7I_ID.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(10, 0)]
		public decimal Id
		{
			get
			{
				return _id;
			}
			set
			{
				 if (!Object.Equals(value, _id)) 
				 {
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}
        
		
		
		
		
		/// <summary>
		/// IdmediaCg99 and the four dates are the only nullable members, and none of them carries
		/// Mandatory. Every quantity below is a non-nullable decimal, so a new record starts with
		/// all counters at 0 rather than null.
		/// </summary>
		private decimal? _idmediaCg99;
		
		/// <summary>
		/// Gets or sets the IdmediaCg99 property.
		/// Mapped to database column MG7I_IDMEDIA_CG99.
		/// </summary>
        [DataMember]
        [WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				 if (!Object.Equals(value, _idmediaCg99)) 
				 {
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
        
		
		
		
		
		/// <summary>
		/// All quantity properties from here on share one shape. Each is non-nullable, carries
		/// Mandatory and WellFormedNumber(14, 3), and uses the same change-notifying setter. Id
		/// differs with WellFormedNumber(10, 0), and IdmediaCg99 with WellFormedNumber(12, 0) and
		/// no Mandatory.
		/// </summary>
		private decimal _qblocsped;
		
		/// <summary>
		/// Gets or sets the Qblocsped property.
		/// Mapped to database column MG7I_QBLOCSPED.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qblocsped
		{
			get
			{
				return _qblocsped;
			}
			set
			{
				 // Decimal equality ignores trailing zeros. Storing 2.50m over 2.5m counts as no
				 // change, so the field keeps 2.5m with its scale of 1 and no events fire. The
				 // same holds for every decimal property here.
				 if (!Object.Equals(value, _qblocsped)) 
				 {
					OnPropertyChanging("Qblocsped");
					_qblocsped = value;
					OnPropertyChanged("Qblocsped");
				}
			}
		}
        
		
		
		
		
		private decimal _qcaracq;
		
		/// <summary>
		/// Gets or sets the Qcaracq property.
		/// Mapped to database column MG7I_QCARACQ.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcaracq
		{
			get
			{
				return _qcaracq;
			}
			set
			{
				 if (!Object.Equals(value, _qcaracq)) 
				 {
					OnPropertyChanging("Qcaracq");
					_qcaracq = value;
					OnPropertyChanged("Qcaracq");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarclavcli;
		
		/// <summary>
		/// Gets or sets the Qcarclavcli property.
		/// Mapped to database column MG7I_QCARCLAVCLI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarclavcli
		{
			get
			{
				return _qcarclavcli;
			}
			set
			{
				 if (!Object.Equals(value, _qcarclavcli)) 
				 {
					OnPropertyChanging("Qcarclavcli");
					_qcarclavcli = value;
					OnPropertyChanged("Qcarclavcli");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarclavfor;
		
		/// <summary>
		/// Gets or sets the Qcarclavfor property.
		/// Mapped to database column MG7I_QCARCLAVFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarclavfor
		{
			get
			{
				return _qcarclavfor;
			}
			set
			{
				 if (!Object.Equals(value, _qcarclavfor)) 
				 {
					OnPropertyChanging("Qcarclavfor");
					_qcarclavfor = value;
					OnPropertyChanged("Qcarclavfor");
				}
			}
		}
        
		
		
		
		
		private decimal _qcaresorcli;
		
		/// <summary>
		/// Gets or sets the Qcaresorcli property.
		/// Mapped to database column MG7I_QCARESORCLI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcaresorcli
		{
			get
			{
				return _qcaresorcli;
			}
			set
			{
				 if (!Object.Equals(value, _qcaresorcli)) 
				 {
					OnPropertyChanging("Qcaresorcli");
					_qcaresorcli = value;
					OnPropertyChanged("Qcaresorcli");
				}
			}
		}
        
		
		
		
		
		private decimal _qcargener;
		
		/// <summary>
		/// Gets or sets the Qcargener property.
		/// Mapped to database column MG7I_QCARGENER.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcargener
		{
			get
			{
				return _qcargener;
			}
			set
			{
				 if (!Object.Equals(value, _qcargener)) 
				 {
					OnPropertyChanging("Qcargener");
					_qcargener = value;
					OnPropertyChanged("Qcargener");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarlib1;
		
		/// <summary>
		/// Gets or sets the Qcarlib1 property.
		/// Mapped to database column MG7I_QCARLIB1.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarlib1
		{
			get
			{
				return _qcarlib1;
			}
			set
			{
				 if (!Object.Equals(value, _qcarlib1)) 
				 {
					OnPropertyChanging("Qcarlib1");
					_qcarlib1 = value;
					OnPropertyChanged("Qcarlib1");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarlib2;
		
		/// <summary>
		/// Gets or sets the Qcarlib2 property.
		/// Mapped to database column MG7I_QCARLIB2.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarlib2
		{
			get
			{
				return _qcarlib2;
			}
			set
			{
				 if (!Object.Equals(value, _qcarlib2)) 
				 {
					OnPropertyChanging("Qcarlib2");
					_qcarlib2 = value;
					OnPropertyChanged("Qcarlib2");
				}
			}
		}
        
		
		
		
		
		private decimal _qcaromag;
		
		/// <summary>
		/// Gets or sets the Qcaromag property.
		/// Mapped to database column MG7I_QCAROMAG.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcaromag
		{
			get
			{
				return _qcaromag;
			}
			set
			{
				 if (!Object.Equals(value, _qcaromag)) 
				 {
					OnPropertyChanging("Qcaromag");
					_qcaromag = value;
					OnPropertyChanged("Qcaromag");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarprod;
		
		/// <summary>
		/// Gets or sets the Qcarprod property.
		/// Mapped to database column MG7I_QCARPROD.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarprod
		{
			get
			{
				return _qcarprod;
			}
			set
			{
				 if (!Object.Equals(value, _qcarprod)) 
				 {
					OnPropertyChanging("Qcarprod");
					_qcarprod = value;
					OnPropertyChanged("Qcarprod");
				}
			}
		}
        
		
		
		
		
		private decimal _qcarsost;
		
		/// <summary>
		/// Gets or sets the Qcarsost property.
		/// Mapped to database column MG7I_QCARSOST.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcarsost
		{
			get
			{
				return _qcarsost;
			}
			set
			{
				 if (!Object.Equals(value, _qcarsost)) 
				 {
					OnPropertyChanging("Qcarsost");
					_qcarsost = value;
					OnPropertyChanged("Qcarsost");
				}
			}
		}
        
		
		
		
		
		private decimal _qcartrasf;
		
		/// <summary>
		/// Gets or sets the Qcartrasf property.
		/// Mapped to database column MG7I_QCARTRASF.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qcartrasf
		{
			get
			{
				return _qcartrasf;
			}
			set
			{
				 if (!Object.Equals(value, _qcartrasf)) 
				 {
					OnPropertyChanging("Qcartrasf");
					_qcartrasf = value;
					OnPropertyChanged("Qcartrasf");
				}
			}
		}
        
		
		
		
		
		private decimal _qdacontr;
		
		/// <summary>
		/// Gets or sets the Qdacontr property.
		/// Mapped to database column MG7I_QDACONTR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qdacontr
		{
			get
			{
				return _qdacontr;
			}
			set
			{
				 if (!Object.Equals(value, _qdacontr)) 
				 {
					OnPropertyChanging("Qdacontr");
					_qdacontr = value;
					OnPropertyChanged("Qdacontr");
				}
			}
		}
        
		
		
		
		
		private decimal _qdaval;
		
		/// <summary>
		/// Gets or sets the Qdaval property.
		/// Mapped to database column MG7I_QDAVAL.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qdaval
		{
			get
			{
				return _qdaval;
			}
			set
			{
				 if (!Object.Equals(value, _qdaval)) 
				 {
					OnPropertyChanging("Qdaval");
					_qdaval = value;
					OnPropertyChanged("Qdaval");
				}
			}
		}
        
		
		
		
		
		private decimal _qdisponib;
		
		/// <summary>
		/// Gets or sets the Qdisponib property.
		/// Mapped to database column MG7I_QDISPONIB.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qdisponib
		{
			get
			{
				return _qdisponib;
			}
			set
			{
				 if (!Object.Equals(value, _qdisponib)) 
				 {
					OnPropertyChanging("Qdisponib");
					_qdisponib = value;
					OnPropertyChanged("Qdisponib");
				}
			}
		}
        
		
		
		
		
		private decimal _qencdep;
		
		/// <summary>
		/// Gets or sets the Qencdep property.
		/// Mapped to database column MG7I_QENCDEP.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qencdep
		{
			get
			{
				return _qencdep;
			}
			set
			{
				 if (!Object.Equals(value, _qencdep)) 
				 {
					OnPropertyChanging("Qencdep");
					_qencdep = value;
					OnPropertyChanged("Qencdep");
				}
			}
		}
        
		
		
		
		
		private decimal _qencnolo;
		
		/// <summary>
		/// Gets or sets the Qencnolo property.
		/// Mapped to database column MG7I_QENCNOLO.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qencnolo
		{
			get
			{
				return _qencnolo;
			}
			set
			{
				 if (!Object.Equals(value, _qencnolo)) 
				 {
					OnPropertyChanging("Qencnolo");
					_qencnolo = value;
					OnPropertyChanged("Qencnolo");
				}
			}
		}
        
		
		
		
		
		private decimal _qentcrip;
		
		/// <summary>
		/// Gets or sets the Qentcrip property.
		/// Mapped to database column MG7I_QENTCRIP.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qentcrip
		{
			get
			{
				return _qentcrip;
			}
			set
			{
				 if (!Object.Equals(value, _qentcrip)) 
				 {
					OnPropertyChanging("Qentcrip");
					_qentcrip = value;
					OnPropertyChanged("Qentcrip");
				}
			}
		}
        
		
		
		
		
		private decimal _qentcvis;
		
		/// <summary>
		/// Gets or sets the Qentcvis property.
		/// Mapped to database column MG7I_QENTCVIS.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qentcvis
		{
			get
			{
				return _qentcvis;
			}
			set
			{
				 if (!Object.Equals(value, _qentcvis)) 
				 {
					OnPropertyChanging("Qentcvis");
					_qentcvis = value;
					OnPropertyChanged("Qentcvis");
				}
			}
		}
        
		
		
		
		
		private decimal _qgiacatt;
		
		/// <summary>
		/// Gets or sets the Qgiacatt property.
		/// Mapped to database column MG7I_QGIACATT.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qgiacatt
		{
			get
			{
				return _qgiacatt;
			}
			set
			{
				 if (!Object.Equals(value, _qgiacatt)) 
				 {
					OnPropertyChanging("Qgiacatt");
					_qgiacatt = value;
					OnPropertyChanged("Qgiacatt");
				}
			}
		}
        
		
		
		
		
		private decimal _qgiaceff;
		
		/// <summary>
		/// Gets or sets the Qgiaceff property.
		/// Mapped to database column MG7I_QGIACEFF.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qgiaceff
		{
			get
			{
				return _qgiaceff;
			}
			set
			{
				 if (!Object.Equals(value, _qgiaceff)) 
				 {
					OnPropertyChanging("Qgiaceff");
					_qgiaceff = value;
					OnPropertyChanged("Qgiaceff");
				}
			}
		}
        
		
		
		
		
		private decimal _qgiacfis;
		
		/// <summary>
		/// Gets or sets the Qgiacfis property.
		/// Mapped to database column MG7I_QGIACFIS.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qgiacfis
		{
			get
			{
				return _qgiacfis;
			}
			set
			{
				 if (!Object.Equals(value, _qgiacfis)) 
				 {
					OnPropertyChanging("Qgiacfis");
					_qgiacfis = value;
					OnPropertyChanged("Qgiacfis");
				}
			}
		}
        
		
		
		
		
		private decimal _qgiacini;
		
		/// <summary>
		/// Gets or sets the Qgiacini property.
		/// Mapped to database column MG7I_QGIACINI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qgiacini
		{
			get
			{
				return _qgiacini;
			}
			set
			{
				 if (!Object.Equals(value, _qgiacini)) 
				 {
					OnPropertyChanging("Qgiacini");
					_qgiacini = value;
					OnPropertyChanged("Qgiacini");
				}
			}
		}
        
		
		
		
		
		private decimal _qimpclavfor;
		
		/// <summary>
		/// Gets or sets the Qimpclavfor property.
		/// Mapped to database column MG7I_QIMPCLAVFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qimpclavfor
		{
			get
			{
				return _qimpclavfor;
			}
			set
			{
				 if (!Object.Equals(value, _qimpclavfor)) 
				 {
					OnPropertyChanging("Qimpclavfor");
					_qimpclavfor = value;
					OnPropertyChanged("Qimpclavfor");
				}
			}
		}
        
		
		
		
		
		private decimal _qimpcli;
		
		/// <summary>
		/// Gets or sets the Qimpcli property.
		/// Mapped to database column MG7I_QIMPCLI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qimpcli
		{
			get
			{
				return _qimpcli;
			}
			set
			{
				 if (!Object.Equals(value, _qimpcli)) 
				 {
					OnPropertyChanging("Qimpcli");
					_qimpcli = value;
					OnPropertyChanged("Qimpcli");
				}
			}
		}
        
		
		
		
		
		private decimal _qimpprod;
		
		/// <summary>
		/// Gets or sets the Qimpprod property.
		/// Mapped to database column MG7I_QIMPPROD.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qimpprod
		{
			get
			{
				return _qimpprod;
			}
			set
			{
				 if (!Object.Equals(value, _qimpprod)) 
				 {
					OnPropertyChanging("Qimpprod");
					_qimpprod = value;
					OnPropertyChanged("Qimpprod");
				}
			}
		}
        
		
		
		
		
		private decimal _qordfor;
		
		/// <summary>
		/// Gets or sets the Qordfor property.
		/// Mapped to database column MG7I_QORDFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qordfor
		{
			get
			{
				return _qordfor;
			}
			set
			{
				 if (!Object.Equals(value, _qordfor)) 
				 {
					OnPropertyChanging("Qordfor");
					_qordfor = value;
					OnPropertyChanged("Qordfor");
				}
			}
		}
        
		
		
		
		
		private decimal _qordprod;
		
		/// <summary>
		/// Gets or sets the Qordprod property.
		/// Mapped to database column MG7I_QORDPROD.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qordprod
		{
			get
			{
				return _qordprod;
			}
			set
			{
				 if (!Object.Equals(value, _qordprod)) 
				 {
					OnPropertyChanging("Qordprod");
					_qordprod = value;
					OnPropertyChanged("Qordprod");
				}
			}
		}
        
		
		
		
		
		private decimal _qpreimpcli;
		
		/// <summary>
		/// Gets or sets the Qpreimpcli property.
		/// Mapped to database column MG7I_QPREIMPCLI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qpreimpcli
		{
			get
			{
				return _qpreimpcli;
			}
			set
			{
				 if (!Object.Equals(value, _qpreimpcli)) 
				 {
					OnPropertyChanging("Qpreimpcli");
					_qpreimpcli = value;
					OnPropertyChanged("Qpreimpcli");
				}
			}
		}
        
		
		
		
		
		private decimal _qpreimpfor;
		
		/// <summary>
		/// Gets or sets the Qpreimpfor property.
		/// Mapped to database column MG7I_QPREIMPFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qpreimpfor
		{
			get
			{
				return _qpreimpfor;
			}
			set
			{
				 if (!Object.Equals(value, _qpreimpfor)) 
				 {
					OnPropertyChanging("Qpreimpfor");
					_qpreimpfor = value;
					OnPropertyChanged("Qpreimpfor");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaclavcli;
		
		/// <summary>
		/// Gets or sets the Qscaclavcli property.
		/// Mapped to database column MG7I_QSCACLAVCLI.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaclavcli
		{
			get
			{
				return _qscaclavcli;
			}
			set
			{
				 if (!Object.Equals(value, _qscaclavcli)) 
				 {
					OnPropertyChanging("Qscaclavcli");
					_qscaclavcli = value;
					OnPropertyChanged("Qscaclavcli");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaclavfor;
		
		/// <summary>
		/// Gets or sets the Qscaclavfor property.
		/// Mapped to database column MG7I_QSCACLAVFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaclavfor
		{
			get
			{
				return _qscaclavfor;
			}
			set
			{
				 if (!Object.Equals(value, _qscaclavfor)) 
				 {
					OnPropertyChanging("Qscaclavfor");
					_qscaclavfor = value;
					OnPropertyChanged("Qscaclavfor");
				}
			}
		}
        
		
		
		
		
		private decimal _qscagener;
		
		/// <summary>
		/// Gets or sets the Qscagener property.
		/// Mapped to database column MG7I_QSCAGENER.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscagener
		{
			get
			{
				return _qscagener;
			}
			set
			{
				 if (!Object.Equals(value, _qscagener)) 
				 {
					OnPropertyChanging("Qscagener");
					_qscagener = value;
					OnPropertyChanged("Qscagener");
				}
			}
		}
        
		
		
		
		
		private decimal _qscalib1;
		
		/// <summary>
		/// Gets or sets the Qscalib1 property.
		/// Mapped to database column MG7I_QSCALIB1.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscalib1
		{
			get
			{
				return _qscalib1;
			}
			set
			{
				 if (!Object.Equals(value, _qscalib1)) 
				 {
					OnPropertyChanging("Qscalib1");
					_qscalib1 = value;
					OnPropertyChanged("Qscalib1");
				}
			}
		}
        
		
		
		
		
		private decimal _qscalib2;
		
		/// <summary>
		/// Gets or sets the Qscalib2 property.
		/// Mapped to database column MG7I_QSCALIB2.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscalib2
		{
			get
			{
				return _qscalib2;
			}
			set
			{
				 if (!Object.Equals(value, _qscalib2)) 
				 {
					OnPropertyChanging("Qscalib2");
					_qscalib2 = value;
					OnPropertyChanged("Qscalib2");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaomagq;
		
		/// <summary>
		/// Gets or sets the Qscaomagq property.
		/// Mapped to database column MG7I_QSCAOMAGQ.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaomagq
		{
			get
			{
				return _qscaomagq;
			}
			set
			{
				 if (!Object.Equals(value, _qscaomagq)) 
				 {
					OnPropertyChanging("Qscaomagq");
					_qscaomagq = value;
					OnPropertyChanged("Qscaomagq");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaprod;
		
		/// <summary>
		/// Gets or sets the Qscaprod property.
		/// Mapped to database column MG7I_QSCAPROD.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaprod
		{
			get
			{
				return _qscaprod;
			}
			set
			{
				 if (!Object.Equals(value, _qscaprod)) 
				 {
					OnPropertyChanging("Qscaprod");
					_qscaprod = value;
					OnPropertyChanged("Qscaprod");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaresofor;
		
		/// <summary>
		/// Gets or sets the Qscaresofor property.
		/// Mapped to database column MG7I_QSCARESOFOR.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaresofor
		{
			get
			{
				return _qscaresofor;
			}
			set
			{
				 if (!Object.Equals(value, _qscaresofor)) 
				 {
					OnPropertyChanging("Qscaresofor");
					_qscaresofor = value;
					OnPropertyChanged("Qscaresofor");
				}
			}
		}
        
		
		
		
		
		private decimal _qscascart;
		
		/// <summary>
		/// Gets or sets the Qscascart property.
		/// Mapped to database column MG7I_QSCASCART.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscascart
		{
			get
			{
				return _qscascart;
			}
			set
			{
				 if (!Object.Equals(value, _qscascart)) 
				 {
					OnPropertyChanging("Qscascart");
					_qscascart = value;
					OnPropertyChanged("Qscascart");
				}
			}
		}
        
		
		
		
		
		private decimal _qscasost;
		
		/// <summary>
		/// Gets or sets the Qscasost property.
		/// Mapped to database column MG7I_QSCASOST.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscasost
		{
			get
			{
				return _qscasost;
			}
			set
			{
				 if (!Object.Equals(value, _qscasost)) 
				 {
					OnPropertyChanging("Qscasost");
					_qscasost = value;
					OnPropertyChanged("Qscasost");
				}
			}
		}
        
		
		
		
		
		private decimal _qscatrasf;
		
		/// <summary>
		/// Gets or sets the Qscatrasf property.
		/// Mapped to database column MG7I_QSCATRASF.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscatrasf
		{
			get
			{
				return _qscatrasf;
			}
			set
			{
				 if (!Object.Equals(value, _qscatrasf)) 
				 {
					OnPropertyChanging("Qscatrasf");
					_qscatrasf = value;
					OnPropertyChanged("Qscatrasf");
				}
			}
		}
        
		
		
		
		
		private decimal _qscaven;
		
		/// <summary>
		/// Gets or sets the Qscaven property.
		/// Mapped to database column MG7I_QSCAVEN.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qscaven
		{
			get
			{
				return _qscaven;
			}
			set
			{
				 if (!Object.Equals(value, _qscaven)) 
				 {
					OnPropertyChanging("Qscaven");
					_qscaven = value;
					OnPropertyChanged("Qscaven");
				}
			}
		}
        
		
		
		
		
		private decimal _qusccrip;
		
		/// <summary>
		/// Gets or sets the Qusccrip property.
		/// Mapped to database column MG7I_QUSCCRIP.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qusccrip
		{
			get
			{
				return _qusccrip;
			}
			set
			{
				 if (!Object.Equals(value, _qusccrip)) 
				 {
					OnPropertyChanging("Qusccrip");
					_qusccrip = value;
					OnPropertyChanged("Qusccrip");
				}
			}
		}
        
		
		
		
		
		private decimal _qusccvis;
		
		/// <summary>
		/// Gets or sets the Qusccvis property.
		/// Mapped to database column MG7I_QUSCCVIS.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Qusccvis
		{
			get
			{
				return _qusccvis;
			}
			set
			{
				 if (!Object.Equals(value, _qusccvis)) 
				 {
					OnPropertyChanging("Qusccvis");
					_qusccvis = value;
					OnPropertyChanged("Qusccvis");
				}
			}
		}
        
		
		
		
		
		private decimal _quscdep;
		
		/// <summary>
		/// Gets or sets the Quscdep property.
		/// Mapped to database column MG7I_QUSCDEP.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Quscdep
		{
			get
			{
				return _quscdep;
			}
			set
			{
				 if (!Object.Equals(value, _quscdep)) 
				 {
					OnPropertyChanging("Quscdep");
					_quscdep = value;
					OnPropertyChanged("Quscdep");
				}
			}
		}
        
		
		
		
		
		private decimal _quscnolo;
		
		/// <summary>
		/// Gets or sets the Quscnolo property.
		/// Mapped to database column MG7I_QUSCNOLO.
		/// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(14, 3)]
		public decimal Quscnolo
		{
			get
			{
				return _quscnolo;
			}
			set
			{
				 if (!Object.Equals(value, _quscnolo)) 
				 {
					OnPropertyChanging("Quscnolo");
					_quscnolo = value;
					OnPropertyChanged("Quscnolo");
				}
			}
		}
        
		
		
		
		#endregion


        /// <summary>
        /// Returns the associated strongly-typed key.
        /// </summary>
        /// <value>The key for DatoProgressivoMagazzinoPerLottoMG.</value>
        public DatoProgressivoMagazzinoPerLottoMGKey CurrentKey
        {
            get
            {
                // The cast throws InvalidCastException if the base class returns a key of any
                // other type. Both CreateKey overloads below always build
                // DatoProgressivoMagazzinoPerLottoMGKey.
                return (DatoProgressivoMagazzinoPerLottoMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
  
        #region Equality stuff ...
        /// <summary>
        /// Implements the equals.
        /// </summary>
        /// <param name="obj">The obj.</param>
        public override bool Equals(Object obj)
        {
            // if the base equality fails, return false.
            if (!base.Equals(obj))
                return false;

            // This cast assumes base.Equals has already returned false for null and for objects of
            // other types. Otherwise a null obj would throw NullReferenceException at other.Id,
            // and another type would throw InvalidCastException here.
            var other = (DatoProgressivoMagazzinoPerLottoMG)obj;
            // Records compare by Id only. Two instances with the same Id but different quantities
            // or dates still pass this step. Object.Equals on boxed decimals compares by value, so
            // Id 5m matches 5.00m.
            if (!Object.Equals(Id, other.Id))
                return false;

            // Runs only once the Ids match. A false result makes the records unequal even though
            // their Ids are the same.
            if (!CustomEqualityEvaluationForAddedItems(other))
                return false;

            // When the class implements ICanExtendEntityEquals, ExtendEquals must also agree. When
            // it does not, the as-cast yields null and the checks above decide alone.
            var extended = this as ICanExtendEntityEquals<DatoProgressivoMagazzinoPerLottoMG>;
            if (extended == null) 
                return true;
            else 
                return extended.ExtendEquals(other);
        }

        /// <summary>
        /// Implements base.GetHashCode() and the extended one if present.
        /// </summary>
        public override int GetHashCode()
        {
            // Combine the hash codes of all key members.
            int result = this.Id.GetHashCode();
          
            // The hash must agree with Equals. Equal records always have equal Ids, and under the
            // extension ExtendEquals also agrees, so ExtendGetHashCode must give the same value
            // for any two records ExtendEquals calls equal. Without that, hash-based collections
            // miss matches. For example, an Id hash h and an extension hash 3 combine to h ^ 3.
            // CustomEqualityEvaluationForAddedItems is left out of the hash; it can only make
            // fewer pairs equal, so this rule still holds.
            var extended = this as ICanExtendEntityEquals<DatoProgressivoMagazzinoPerLottoMG>;
            // With no extension the hash is the Id's hash alone, so records that differ only in
            // their counters or dates share a hash.
            if (extended == null)
                return result;
            else
                return result ^ extended.ExtendGetHashCode();
        }

        /// <summary>
        /// Equalities the specified obj.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        public static bool operator ==(DatoProgressivoMagazzinoPerLottoMG obj, DatoProgressivoMagazzinoPerLottoMG other)
        {
            // The casts to object compare references, which keeps this operator from calling
            // itself. Two nulls are equal and a null and a non-null are not. Otherwise Equals
            // decides, so a == b follows the Id-based rules above rather than reference identity.
            return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
        }

        /// <summary>
        /// Diversities the specified obj.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        public static bool operator !=(DatoProgressivoMagazzinoPerLottoMG obj, DatoProgressivoMagazzinoPerLottoMG other)
        {
            // Defined through == so the two operators can never disagree.
            return !(obj == other);
        }

        /// <summary>
        /// Creates an empty key.
        /// </summary>
        /// <returns>
        /// The implemented empty key.
        /// </returns>
        public override IEntityKey CreateKey()
        {
            // No entity is passed to this key, unlike in the overload below. Its Id therefore
            // comes from its own field and starts at 0.
            return new DatoProgressivoMagazzinoPerLottoMGKey();
        }

        /// <summary>
        /// Creates a filled key based on the provided entity.
        /// </summary>
        /// <param name="currentEntity">The entity that will supply key value.</param>
        /// <returns>The implemented filled key.</returns>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Throws InvalidCastException when currentEntity is a different entity type. A null
            // currentEntity passes the cast unchanged and reaches the BaseKey constructor as null.
            return new DatoProgressivoMagazzinoPerLottoMGKey((DatoProgressivoMagazzinoPerLottoMG)currentEntity);
        }
        #endregion

		/// <summary>
        /// Defines the strongly typed key for the DatoProgressivoMagazzinoPerLottoMG.
        /// </summary>
        [DataContract(IsReference = true)]
        public class DatoProgressivoMagazzinoPerLottoMGKey : BaseKey
        {
			#region Key properties
			/// <summary>
			/// Holds the value for a key with no owner. It starts at 0, so such a key reports Id 0
			/// until something sets it.
			/// </summary>
			private decimal _id;
			/// <summary>
			/// The attribute is on the property, not the field, so serialization reads through the
			/// getter. A key with an owner writes the owner's current Id rather than _id.
			/// </summary>
			[DataMember]
			public decimal Id
			{
				get 
				{
					// While the key has an owner, the Id comes from that entity and not from _id,
					// so a later change to the entity's Id shows through the key at once. _id is
					// read only when EntityOwner is null.
					return EntityOwner != null ? ((DatoProgressivoMagazzinoPerLottoMG)EntityOwner).Id : _id;
				}
				set 
				{
					// The field is written even when the key has an owner, and the value is then
					// pushed into the owner's Id. Setting a key's Id therefore renumbers the
					// record itself and raises its Id change events whenever the value differs.
					_id = value;
					if (EntityOwner != null)
					{
						((DatoProgressivoMagazzinoPerLottoMG)EntityOwner).Id = value;
					}
				}
			}			
			#endregion

			#region Constructors
            /// <summary>
            /// Initializes a new instance of the <see cref="DatoProgressivoMagazzinoPerLottoMGKey"/> class.
            /// </summary>
            public DatoProgressivoMagazzinoPerLottoMGKey() 
            {}

            /// <summary>
            /// Initializes a new instance of the <see cref="DatoProgressivoMagazzinoPerLottoMGKey"/> class.
            /// </summary>
            /// <param name="currentEntity">The current entity.</param>
            public DatoProgressivoMagazzinoPerLottoMGKey(DatoProgressivoMagazzinoPerLottoMG currentEntity)
                        : base(currentEntity)
            { }
			#endregion
        }
	}
}
