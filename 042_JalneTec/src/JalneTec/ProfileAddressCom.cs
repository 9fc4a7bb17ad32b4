/*
 * Copies a ProfileAddress into the COM address that ProfileAnagDataCom stores in indirizzo, one
 * member per property, with no conversion or validation. The result is mutable, so COM clients can
 * overwrite any member after construction.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{

    [ComVisible(true)]
    [Guid("edb7d474-01f8-4be2-8b06-8e5ee2482353")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ProfileAddressCom : IProfileAddressCom
    {
        /// <summary>
        /// profileAddress must be non-null; otherwise the first read throws NullReferenceException.
        /// Null or empty source strings pass through unchanged.
        /// </summary>
        public ProfileAddressCom(ProfileAddress profileAddress)
        {
            this.toponimo = profileAddress.toponimo;
            this.denominazione = profileAddress.denominazione;
            this.civico = profileAddress.civico;
            this.cap = profileAddress.cap;
            this.codice_comune = profileAddress.codice_comune;
            this.frazione = profileAddress.frazione;
            this.provincia = profileAddress.provincia;
            this.regione = profileAddress.regione;
            this.nazione = profileAddress.nazione;
            this.area_geografica = profileAddress.area_geografica;
            // Coordinates are copied as integers, with no scaling or range check.
            this.latitudine = profileAddress.latitudine;
            this.longitudine = profileAddress.longitudine;
        }
        public string toponimo { get; set; }
        public string denominazione { get; set; }
        public string civico { get; set; }
        public string cap { get; set; }
        public string codice_comune { get; set; }
        public string frazione { get; set; }
        public string provincia { get; set; }
        public string regione { get; set; }
        public string nazione { get; set; }
        public string area_geografica { get; set; }
        public int latitudine { get; set; }
        public int longitudine { get; set; }
    }
}
