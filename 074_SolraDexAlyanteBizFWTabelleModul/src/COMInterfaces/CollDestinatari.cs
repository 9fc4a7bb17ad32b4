/*
 * Recipient collection contract: Add and AddFromLista return a Destinatario, AddFromLista's
 * Casella defaults to 0, and Remove takes an untyped Object.
 */
using System;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public interface CollDestinatari
	{
        Destinatario Add(String Indirizzo, String Nome, String Azienda, String sKey);
        Destinatario AddFromLista(String Indirizzo, String Nome, String Azienda, String sKey, Int16 Casella = 0);
        Int32 Count { get; }
        
        void Remove(Object vntIndexKey);
    }
}
