/*
 * Recipient contract exposing Indirizzo, Nome, Azienda and an Int16 Casella; it is IDisposable, so
 * holders must dispose it.
 */
using System;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public interface Destinatario : IDisposable
	{
        String Indirizzo { get; set; }
        String Azienda { get; set; }
        String Nome { get; set; }
        Int16 Casella { get; set; }
	}
}
