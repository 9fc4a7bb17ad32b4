/*
 * Copies ProfileDataEconDim into the COM economic-dimensional section member by member with no
 * parsing. Counts and amounts stay as source strings, and empty or non-numeric text passes through
 * as is.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("0fe4aaab-b040-4146-a852-dd6d78dacafc")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ProfileDataEconDimCom : IProfileDataEconDimCom
    {
        /// <summary>
        /// profileDataEcon must be non-null; otherwise the first read throws
        /// NullReferenceException.
        /// </summary>
        public ProfileDataEconDimCom(ProfileDataEconDim profileDataEcon)
        {
            this.numero_dipendenti = profileDataEcon.numero_dipendenti;
            this.numero_unita_locali = profileDataEcon.numero_unita_locali;
            this.anno_ultimo_bilancio = profileDataEcon.anno_ultimo_bilancio;
            this.data_chiusura_ultimo_bilancio = profileDataEcon.data_chiusura_ultimo_bilancio;
            // fatturato and the amounts below get no numeric formatting here; clients parse them
            // themselves.
            this.fatturato = profileDataEcon.fatturato;
            this.capitale_sociale = profileDataEcon.capitale_sociale;
            this.mol = profileDataEcon.mol;
            this.attivo = profileDataEcon.attivo;
            this.patrimonio_netto = profileDataEcon.patrimonio_netto;
        }
        public string numero_dipendenti { get; set; }
        public string numero_unita_locali { get; set; }
        public string anno_ultimo_bilancio { get; set; }
        public string data_chiusura_ultimo_bilancio { get; set; }
        public string fatturato { get; set; }
        public string capitale_sociale { get; set; }
        public string mol { get; set; }
        public string attivo { get; set; }
        public string patrimonio_netto { get; set; }
    }
}
