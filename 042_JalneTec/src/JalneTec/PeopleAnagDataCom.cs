/*
 * Builds a person search entry from a Subject. It reformats the birth date from yyyy-MM-dd to
 * dd-MM-yyyy, joins the last and first name into denominazione, and wraps the address. Fields
 * whose source part is missing stay null.
 */
using System;
using System.Globalization;
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("5e9da43a-ee4e-4fb2-a24f-d727ce9642ad")]
    [ClassInterface(ClassInterfaceType.None)]
    public class PeopleAnagDataCom : IPeopleAnagDataCom
    {
        public PeopleAnagDataCom(Subject anagData)
        {
            this.id_soggetto = anagData.subject_id;
            this.codice_fiscale = anagData.tax_code;
            if (anagData.person_info != null)
            {
                // ParseExact throws on a null or differently shaped date, which fails the whole
                // constructor; with the invariant culture, "1980-03-15" yields "15-03-1980".
                DateTime parsedDate = DateTime.ParseExact(anagData.person_info.birth_date, "yyyy-MM-dd", CultureInfo.InvariantCulture);
                this.dt_nascita = parsedDate.ToString("dd-MM-yyyy",CultureInfo.InvariantCulture);
                // The last name comes first: last_name "A" and first_name "B" give "A B", and a
                // null part adds nothing.
                this.denominazione = anagData.person_info.last_name + " " + anagData.person_info.first_name;
            }
            if (anagData.address != null)
                this.indirizzo = new AddressCom(anagData.address);
        }

        public string dt_nascita { get; set; }
        public string id_soggetto { get; set; }
        public string denominazione { get; set; }
        public string codice_fiscale { get; set; }
        public IAddressCom indirizzo { get; set; }
    }
}
