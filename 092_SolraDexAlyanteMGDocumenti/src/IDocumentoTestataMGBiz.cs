/*
 * Declares the typed business contract for DocumentoTestataMG, which combines transaction
 * management and cached reading, plus Approve and Decline calls that each return a bool.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.MG_Documenti
{
    using System;


    [CLSCompliant(false)]
    public interface IDocumentoTestataMGBiz : ITypedBiz<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>,
        IBiz, IWithTransactionManagement, IBizReaderWithCache
    {
        bool Approve(DocumentoTestataMG entity);

        bool Decline(DocumentoTestataMG entity);
    }
}
