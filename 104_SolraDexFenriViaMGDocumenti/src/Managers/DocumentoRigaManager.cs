using System;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params.Internals;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.FenriVia.MG_Documenti.DTO;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    /// <summary>
    /// Manager per la gestione delle righe del documento
    /// </summary>
    public class DocumentoRigaManager : BaseInternalManager<DocumentoTestataMGDTO, DocumentoRigaMGDTO, DocumentoTestataMGManager>
    {
        /// <inheritdoc />
        protected override BaseEntity GetInternalEntity(BaseEntity rootEntity, IInternalParams @params)
        {
            // Receives the parsed row number. The -1 is only an initial value, because a failed
            // parse throws before it is read.
            int progrRiga = -1;

            if (rootEntity == null)
                throw new ArgumentNullException("rootEntity");

            if (@params == null)
                throw new ArgumentNullException("params");

            // The internal id must be an Int32 row number, for example "3". Anything non-numeric,
            // empty or out of range becomes a 400 that names 'idriga'.
            string stringProgrRiga = @params.InternalId;
            if (!Int32.TryParse(stringProgrRiga, out progrRiga))
                throw new BadRequestException("mandatory parameter 'idriga' not valid");

            // Resolves a single document row inside its header entity. The root entity is expected
            // to be a DocumentoTestataMG.
            var documentoTestata = (DocumentoTestataMG)rootEntity;

            // Row numbers are stored as decimal, so the parsed int is widened to match. An unknown
            // row yields null. Two rows with the same number make SingleOrDefault throw.
            return documentoTestata.RigheDocumento.SingleOrDefault(r => r.ProgrRiga == (decimal)progrRiga);
        }
    }
}
