/*
 * Holds the data of one DDT: its number and date, kept as unparsed strings, and the line numbers
 * it refers to. Line numbers are collected through the add method and read back through the list
 * getter.
 */
using System.Collections.Generic;

namespace VALLARIX
{
    class CTagDatiDDT
    {
        private string numeroDDT;

        private string dataDDT;

        /// <summary>
        /// Created together with the object, so the getter never returns null. Values keep the
        /// order they were added in, and duplicates are not filtered.
        /// </summary>
        private List<int> listRiferimentoNumeroLinea = new List<int>();

        public string getNumeroDDT()
        {
            return numeroDDT;
        }

        public void setNumeroDDT(string numeroDDT)
        {
            this.numeroDDT = numeroDDT;
        }

        public string getDataDDT()
        {
            return dataDDT;
        }

        public void setDataDDT(string dataDDT)
        {
            this.dataDDT = dataDDT;
        }

        /// <summary>
        /// Returns the stored list itself, so anything the caller adds or removes changes this
        /// object.
        /// </summary>
        public List<int> getRiferimentoNumeroLinea()
        {
            return listRiferimentoNumeroLinea;
        }

        public void addRiferimentoNumeroLinea(int riferimentoNumeroLinea)
        {
            listRiferimentoNumeroLinea.Add(riferimentoNumeroLinea);
        }
    }
}
