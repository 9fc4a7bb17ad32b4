/*
 * Copies ProfileActivityData into the COM activity object one field at a time, so dates and codes
 * keep the source text. Only ateco_info is converted, into an Ateco_InfoCom wrapper.
 */
using System;
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("5dc5b842-25ad-4829-8416-9b65a92e4b40")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ProfileActivityDataCom : IProfileActivityDataCom
    {
        /// <summary>
        /// profileActivityData must be non-null; otherwise the first member read throws
        /// NullReferenceException.
        /// </summary>
        public ProfileActivityDataCom(ProfileActivityData profileActivityData)
        {
            this.codice_stato_attivita = profileActivityData.codice_stato_attivita;
            this.stato_attivita = profileActivityData.stato_attivita;
            // The source must be a bool for this assignment to compile, so no text-to-flag
            // conversion happens here.
            this.flag_operativa = profileActivityData.flag_operativa;
            this.data_costituzione = profileActivityData.data_costituzione;
            this.data_inizio_attivita = profileActivityData.data_inizio_attivita;
            this.data_cessazione_attivita = profileActivityData.data_cessazione_attivita;
            this.natura_giuridica = profileActivityData.natura_giuridica;
            this.codice_rea = profileActivityData.codice_rea;
            this.data_iscrizione_rea = profileActivityData.data_iscrizione_rea;
            // A missing ateco_info leaves the property null, so COM clients must test it before
            // reading codings.
            if(profileActivityData.ateco_info != null)
                this.ateco_info = new Ateco_InfoCom(profileActivityData.ateco_info);
        }
        public string codice_stato_attivita { get; set; }
        public string stato_attivita { get; set; }
        public bool flag_operativa { get; set; }
        public string data_costituzione { get; set; }
        public string data_inizio_attivita { get; set; }
        public string data_cessazione_attivita { get; set; }
        public string natura_giuridica { get; set; }
        public string codice_rea { get; set; }
        public string data_iscrizione_rea { get; set; }
        public IAteco_InfoCom ateco_info { get; set; }
    }
}
