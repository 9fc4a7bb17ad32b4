/*
 * Disposable sender collection. Add and AddMittente share the same first eleven parameters and
 * differ only in the last optional one: IsSsl defaulting to false, or CryptType defaulting to 0.
 */
using System;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public interface CollMittenti : IDisposable
	{
        Mittente Add(String Indirizzo, String Server, Int16 Port, Int16 Timeout, String UserName, String Password, Int16 TipoAutenticazione, Int16 Lettura, Int16 Consegna, String Descrizione, String sKey, Boolean IsSsl = false);
        Mittente AddMittente(String Indirizzo, String Server, Int16 Port, Int16 Timeout, String UserName, String Password, Int16 TipoAutenticazione, Int16 Lettura, Int16 Consegna, String Descrizione, String sKey, Int16 CryptType = 0);
        Int32 Count { get; }
        void Remove(Object vntIndexKey);
    }
}
