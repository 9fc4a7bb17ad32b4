/*
 * Defines COM-visible classes that copy fields from the deserialized API models into flat objects
 * behind COM interfaces. Each constructor reads its source once and skips nested objects that are
 * null, leaving the matching property null. Lists are copied into new List instances exposed as
 * non-generic IEnumerable. DrameliaServiceCom builds EntityProfileResponseCom and CompanyCom, and
 * fills EntitySearchResponseCom itself.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace JalneTec
{
    /// <summary>
    /// Flattens AddressInfo to street description, postal code, city code and province code; city
    /// and province descriptions are not copied.
    /// </summary>
    [ComVisible(true)]
    [Guid("a7b49d91-31f1-46f8-8b47-3d4388b25f97")]
    [ClassInterface(ClassInterfaceType.None)]
    class AddressCom : IAddressCom
    {

        public AddressCom(AddressInfo address)
        {
            // The address must not be null. postal_code is copied directly, and a missing street,
            // city or province leaves its field null.
            this.cap = address.postal_code;

            if (address.street != null)
                this.descrizione = address.street.description;
            if (address.city != null)
                this.codice_comune = address.city.code;
            if (address.province != null)
                this.provincia = address.province.code;

            
        }

        public string descrizione { get; set; }
        public string cap { get; set; }
        public string codice_comune { get; set; }
        public string provincia { get; set; }
    }

    [ComVisible(true)]
    [Guid("56ee2797-4ba6-412a-8f00-9adc1973bde4")]
    [ClassInterface(ClassInterfaceType.None)]
    public class AtecoCodingCom : IAtecoCodingCom
    {
        /// <summary>
        /// Copies the four AtecoCoding fields one to one; atecoCoding must not be null.
        /// </summary>
        public AtecoCodingCom(AtecoCoding atecoCoding)
        {
            this.codice_ateco = atecoCoding.codice_ateco;
            this.ateco = atecoCoding.ateco;
            this.codice_macrosettore = atecoCoding.codice_macrosettore;
            this.macrosettore = atecoCoding.macrosettore;
        }
        public string codice_ateco { get; set; }
        public string ateco { get; set; }
        public string codice_macrosettore { get; set; }
        public string macrosettore { get; set; }
    }

    [ComVisible(true)]
    [Guid("4eb708cf-2a61-4b96-aabb-fbbc90a7feaa")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Ateco_InfoCom : IAteco_InfoCom
    {
        public Ateco_InfoCom(Ateco_Info ateco_Info)
        {
            // Each single coding is wrapped only when present, so absent codings stay null rather
            // than becoming empty objects.
            if (ateco_Info.codifica_ateco != null)
                this.codifica_ateco = new AtecoCodingCom(ateco_Info.codifica_ateco);

            if (ateco_Info.codifica_nace !=null)
                this.codifica_nace = new NaceCodingCom(ateco_Info.codifica_nace);

            if (ateco_Info.codifica_rae !=null)
                this.codifica_rae = new RaeCodingCom(ateco_Info.codifica_rae);

            if (ateco_Info.codifica_sae !=null)
                this.codifica_sae = new SaeCodingCom(ateco_Info.codifica_sae);

            // SIC codings are copied in order into a new list. A null source list leaves
            // CodificheSic null, while an empty one gives an empty list.
            if (ateco_Info.codifiche_sic !=null)
            {
                List<SicCodingCom> sic = new List<SicCodingCom>();
                foreach (SicCoding item in ateco_Info.codifiche_sic)
                {
                    sic.Add(new SicCodingCom(item));
                }
                this.CodificheSic = sic;
            }
            
        }

        public IAtecoCodingCom codifica_ateco { get; set; }

        public INaceCodingCom codifica_nace { get; set; }

        /// <summary>
        /// Holds a List&lt;SicCodingCom&gt; behind the non-generic IEnumerable type.
        /// </summary>
        public System.Collections.IEnumerable CodificheSic { get; set; }

        public IRaeCodingCom codifica_rae { get; set; }

        public ISaeCodingCom codifica_sae { get; set; }
    }

    [ComVisible(true)]
    [Guid("895bb07c-fffa-4152-9c9c-f8dc0ea34acd")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CompanyActivityDataCom : ICompanyActivityDataCom
    {
        /// <summary>
        /// economic_activity must be non-null, which CompanyCom checks before calling; a null ateco
        /// only leaves the two Ateco fields null.
        /// </summary>
        public CompanyActivityDataCom(CompanyInfo company_info)
        {
            if (company_info.economic_activity.ateco!=null)
            {
                this.codice_ateco = company_info.economic_activity.ateco.code;
                this.ateco = company_info.economic_activity.ateco.description;
            }

            if (company_info.activity_status != null)
                this.codice_stato_attivita = company_info.activity_status.code;

            // A bool, so it is always copied and reads false when the reply did not set it.
            this.flag_operativa = company_info.operational_flag;

            // Only the REA number is kept; cciaa and registration_date are not copied.
            if (company_info.rea_code != null)
                this.codice_rea = company_info.rea_code.rea_number;
        }

        public string codice_ateco { get; set; }
        public string ateco { get; set; }
        public string codice_stato_attivita { get; set; }
        public bool flag_operativa { get; set; }
        public string codice_rea { get; set; }
    }

    [ComVisible(true)]
    [Guid("f168bd90-d0f6-43ba-b331-0d3baa3c6ded")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CompanyAnagDataCom : ICompanyAnagDataCom
    {

        /// <summary>
        /// Takes a whole Subject. The id is always set, while the name and VAT number are set only
        /// when company_info exists.
        /// </summary>
        public CompanyAnagDataCom(Subject anagDataNuovo)
        {
            this.id_soggetto = anagDataNuovo.subject_id;

            if (anagDataNuovo.company_info !=null) { 
                this.partita_iva = anagDataNuovo.company_info.vat_number;
                this.denominazione = anagDataNuovo.company_info.business_name;
                }

            if (anagDataNuovo.address != null)
                this.indirizzo = new AddressCom(anagDataNuovo.address);

        }


        public string id_soggetto { get; set; }
        public string denominazione { get; set; }
        public string partita_iva { get; set; }
        public IAddressCom indirizzo { get; set; }
    }

    [ComVisible(true)]
    [Guid("90535641-e96e-4290-8895-9b368cf3807b")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EntityProfileResponseCom : IEntityProfileResponseCom
    {
        /// <summary>
        /// Each section is wrapped only when present. ResponseError is not copied, because
        /// DrameliaServiceCom turns positive error statuses into exceptions before this runs.
        /// </summary>
        public EntityProfileResponseCom(EntityProfileResult entityProfile) {
            
            if (entityProfile.dati_anagrafici != null)
                this.dati_anagrafici = new ProfileAnagDataCom(entityProfile.dati_anagrafici);

            if (entityProfile.dati_attivita != null)
                this.dati_attivita = new ProfileActivityDataCom(entityProfile.dati_attivita);
      

            if (entityProfile.dati_economici_dimensionali != null)
                this.dati_economici_dimensionali = new ProfileDataEconDimCom(entityProfile.dati_economici_dimensionali);


        }

     

        public IProfileAnagDataCom dati_anagrafici { get; set; }
        public IProfileActivityDataCom dati_attivita { get; set; }
        public IProfileDataEconDimCom dati_economici_dimensionali { get; set; }
    }

    /// <summary>
    /// Filled field by field by DrameliaServiceCom. At most one count is non-zero, and a list stays
    /// null when its count is 0.
    /// </summary>
    [ComVisible(true)]
    [Guid("e1212bf2-9921-42dc-83a8-05d63b15f202")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EntitySearchResponseCom : IEntitySearchResponseCom
    {
        public int CompaniesTotalNumber { get; set; }

        public int PeopleTotalNumber { get; set; }

        public System.Collections.IEnumerable Companies { get; set; }
        public System.Collections.IEnumerable Peoples { get; set; }
    }

    [ComVisible(true)]
    [Guid("48b1ac7e-de73-452a-bc34-0f4c077c4af6")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CompanyCom : ICompanyCom
    {
        /// <summary>
        /// dati_anagrafici needs company_info, and dati_attivita also needs economic_activity, so
        /// CompanyActivityDataCom never reads a null one. A subject without company_info yields a
        /// CompanyCom with both properties null.
        /// </summary>
        public CompanyCom(Subject subject) {
            if (subject.company_info != null)
                this.dati_anagrafici = new CompanyAnagDataCom(subject);

            if (subject.company_info != null && subject.company_info.economic_activity != null)
                this.dati_attivita = new CompanyActivityDataCom(subject.company_info);
        }

        public ICompanyAnagDataCom dati_anagrafici { get; set; }
        public ICompanyActivityDataCom dati_attivita { get; set; }
    }


    [ComVisible(true)]
    [Guid("75919e8a-f595-41ef-b369-ad2d75e57a35")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NaceCodingCom : INaceCodingCom
    {
        /// <summary>
        /// Copies all five NaceCoding fields one to one; naceCoding must not be null.
        /// </summary>
        public NaceCodingCom(NaceCoding naceCoding)
        {
            this.codice = naceCoding.codice;
            this.declaratoria = naceCoding.declaratoria;
            this.descrizione = naceCoding.descrizione;
            this.declaratoria_inglese = naceCoding.declaratoria_inglese;
            this.descrizione_inglese = naceCoding.descrizione_inglese;
        }
        public string codice { get; set; }
        public string declaratoria { get; set; }
        public string descrizione { get; set; }
        public string declaratoria_inglese { get; set; }
        public string descrizione_inglese { get; set; }
    }

 
    [ComVisible(true)]
    [Guid("5f138c2e-4172-4104-ba72-88db610209ae")]
    [ClassInterface(ClassInterfaceType.None)]
    public class PecCom : IPecCom
    {
        /// <summary>
        /// Copies each address string into a new list, keeping order and duplicates; pec.email must
        /// not be null.
        /// </summary>
        public PecCom(Pec pec) {

            List<String> result = new List<string>();
            foreach (string item in pec.email)
            {
                string mail = item;
                result.Add(mail);
            }

            this.Emails = result;
        }
        public System.Collections.IEnumerable Emails { get; set; }
    }
}
