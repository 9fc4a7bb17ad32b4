/*
 * Holds the data of one purchase order: a document id, a date, optional CUP and CIG codes, and the
 * line numbers the order refers to. The string fields stay null until their setters run; none of
 * the values are validated or parsed.
 */
using System.Xml.Xsl;
using System.Xml.Serialization;
using System.Collections.Generic;

namespace VALLARIX
{
    class CTagDatiOrdineAcquisto
    {
        private string idDocumento;

        private string data;

        /// <summary>
        /// Starts empty rather than null. Entries are appended with no duplicate check, so order
        /// and repeats are kept as given.
        /// </summary>
        private List<int> listRiferimentoNumeroLinea = new List<int>();

        private string codiceCUP;

        private string codiceCIG;

        public string getIdDocumento()
        {
            return idDocumento;
        }

        public void setIdDocumento(string idDocumento)
        {
            this.idDocumento = idDocumento;
        }

        public string getData()
        {
            return data;
        }

        public void setData(string data)
        {
            this.data = data;
        }

        /// <summary>
        /// Gives the caller the same list instance, so changes made through it alter this object.
        /// </summary>
        public List<int> getRiferimentoNumeroLinea()
        {
            return listRiferimentoNumeroLinea;
        }

        /// <summary>
        /// Capitalised, unlike addRiferimentoNumeroLinea in CTagDatiDDT, so callers using both
        /// classes must match each spelling.
        /// </summary>
        public void AddRiferimentoNumeroLinea(int riferimentoNumeroLinea)
        {
            listRiferimentoNumeroLinea.Add(riferimentoNumeroLinea);
        }

        public string getCodiceCUP()
        {
            return codiceCUP;
        }

        public void setCodiceCUP(string codiceCUP)
        {
            this.codiceCUP = codiceCUP;
        }

        public string getCodiceCIG()
        {
            return codiceCIG;
        }

        public void setCodiceCIG(string codiceCIG)
        {
            this.codiceCIG = codiceCIG;
        }
    }
}
