/*
 * Declares a disposable service that looks up an int ID from a string code and a string code from
 * an int ID.
 */
using System;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.MG_Documenti
{
    [CLSCompliant(false)]
    public interface IDocumentoTestataAgentiService : IServiceActivation,
        IDisposable
    {
        int GetIDAgenteFromCodice(string codice);

        string GetCodiceAgenteFromID(int id);
    }
}
