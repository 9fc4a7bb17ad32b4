// Stand-in for the VB6 COM server LEBO_ACQCERVED (ProgId LEBO_ACQCERVED.CLSLE_ACQCERVED), the client of the
// business-information provider through which DrameliaService (038) buys and downloads company reports.
// The provider's services can't be had here: the stand-in works on the ADO connection it is handed, but no
// company is enrolled on the provider's services, so no request is bought and no report is listed or
// downloaded.
using System.Runtime.InteropServices;

namespace LEBO_ACQCERVED
{
    /// <summary>A list of values (tickets, indicators) as the component returns it.</summary>
    public class CLSLE_LISTA
    {
        private readonly System.Collections.Generic.List<object> _values = new System.Collections.Generic.List<object>();

        public int RowCount => _values.Count;

        public object GetValue(int index) => _values[index];
    }

    [ProgId("LEBO_ACQCERVED.CLSLE_ACQCERVED")]
    public class CLSLE_ACQCERVED
    {
        public object gcon_connect { get; set; }

        public int DittaCorrente { get; set; }

        /// <summary>The folder where the downloaded reports are written.</summary>
        public string FilePath { get; set; } = "";

        public CLSLE_LISTA ListaRapporti { get; private set; } = new CLSLE_LISTA();

        public CLSLE_LISTA ListaDati { get; private set; } = new CLSLE_LISTA();

        /// <summary>True when the component has an open connection to the company database.</summary>
        public bool VerificaTabelleDatabase()
        {
            var connection = gcon_connect as ADODB.Connection;
            return connection != null && connection.State == (int)ADODB.ObjectStateEnum.adStateOpen;
        }

        /// <summary>The companies enrolled on the service (none here).</summary>
        public int[] EstraiAziendeAttiveServizio(string servizio)
        {
            return new int[0];
        }

        public void VerificaRichiesteAcquistoPerStato(int stato)
        {
        }

        public void ListaProdottiScaricabili(int stato)
        {
            ListaRapporti = new CLSLE_LISTA();
        }
    }
}
