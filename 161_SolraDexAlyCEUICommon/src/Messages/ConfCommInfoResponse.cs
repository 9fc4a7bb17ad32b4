/*
 * Parses a program reply that describes an order line, filling the article code, variant fields
 * and configuration matrix from the JSON in RetVal, but only when LastError.Number is 0.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public class ConfCommInfoResponse : ProgramInfoResponse
    {
        // Codice Articolo della riga di commessa
        public string CodiceArticolo;
        // Validità variante
        public bool ValiditaVariante;
        // Codice variante
        public string CodiceVariante;
        // Matrice dei valori di configurazione articolo
        public List<List<object>> ArrayCtrl;

        public ConfCommInfoResponse()
        {
            ArrayCtrl = new List<List<object>>();
        }

        public ConfCommInfoResponse(string response) : base(response)
        {
            if (LastError.Number == 0)
            {
                FromJson(RetVal);
            }
        }

        public ConfCommInfoResponse(ProgramInfoResponse response)
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
            if (LastError.Number == 0)
            {
                FromJson(RetVal);
            }
        }

        /// <summary>
        /// Reads the scalar members dynamically, then turns ArrayCtrl back into text and
        /// deserializes it as nested lists. Parse failures, including a missing member, are
        /// recorded in LastError rather than thrown, and fields assigned before the failure keep
        /// their values.
        /// </summary>
        private void FromJson(string retval)
        {
            try
            {
                dynamic obj = JsonConvert.DeserializeObject<dynamic>(retval);
                CodiceArticolo = obj.CodiceArticolo;
                ValiditaVariante = obj.ValiditaVariante;
                CodiceVariante = obj.CodiceVariante;
                ArrayCtrl = JsonConvert.DeserializeObject<List<List<object>>>(obj["ArrayCtrl"].ToString());
            }
            catch (System.Exception ex)
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }
        }
    }
}
