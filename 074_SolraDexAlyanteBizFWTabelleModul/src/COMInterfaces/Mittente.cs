/*
 * Sender account contract with read-write address, server, port, timeout, user, password and flag
 * properties. It is IDisposable, and its IsSsl and CryptType match the last optional parameters of
 * CollMittenti.Add and AddMittente.
 */
using System;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public interface Mittente : IDisposable
	{
        String Indirizzo { get; set; }
        String Server { get; set; }
        String Descrizione { get; set; }
        Int16 Port { get; set; }
        Int16 Timeout { get; set; }
        String user { get; set; }
        String Password { get; set; }
        Int16 Auth { get; set; }
        Int16 ReadRcpt { get; set; }
        Int16 DeliveryStatus { get; set; }
        Boolean IsSsl { get; set; }
        Int16 CryptType { get; set; }
	}
}
