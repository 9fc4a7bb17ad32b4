// Test helper: the metadata of the MG_Documenti entities that the tests use (their biz, the columns
// of their tables and the internal relations of the document), on the session of CoSession; the
// company of a document is marked as such (its format type), as the descriptors have it.
using System.Collections.Generic;
using System.Linq;
using ModuleCO.Tests;

namespace ModuleMGD.Tests
{
    public static class MgdSession
    {
        private const int Company = 25;

        private static readonly string[][] Entities =
        {
            new[] { "DocumentoTestataMG", "DocumentoTestataMGBiz", "DO11_DOCTESTATA",
                "*Ditta:System.Decimal:DO11_DITTA_CG18", "*NumReg:System.String:DO11_NUMREG_CO99",
                "DocumMg36:System.String:DO11_DOCUM_MG36", "Sezdoc:System.String:DO11_SEZDOC",
                "Numdoc:System.Decimal:DO11_NUMDOC", "CliforCg44:System.Decimal:DO11_CLIFOR_CG44",
                "Tipodoc:System.Decimal:DO11_TIPODOC", "Annodoc:System.Decimal:DO11_ANNODOC", "Do11Guid:System.Guid:DO11_GUID" },
            new[] { "DocumentoCorpoMG", "DocumentoTestataMGBiz", "DO30_DOCCORPO",
                "*Ditta:System.Decimal:DO30_DITTA_CG18", "*NumReg:System.String:DO30_NUMREG_CO99",
                "*ProgrRiga:System.Decimal:DO30_PROGRIGA", "Qta1:System.Decimal:DO30_QTA1",
                "Prezzo1:System.Decimal:DO30_PREZZO1" },
            new[] { "TotaleDocumentoMG", "DocumentoTestataMGBiz", "DO13_DOCTOTALI",
                "*Ditta:System.Decimal:DO13_DITTA_CG18", "*NumReg:System.String:DO13_NUMREG_CO99",
                "Acconto:System.Decimal:DO13_ACCONTO" },
            new[] { "AnagraficaDocumentoDittaMG", "AnagraficaDocumentoDittaMGBiz", "MG3G_DOCDITTA",
                "*DittaCg18:System.Decimal:MG3G_DITTA_CG18", "*CodDocumMg36:System.String:MG3G_CODDOCUM_MG36",
                "Sezdefault:System.String:MG3G_SEZDEFAULT", "IndStaperMg36:System.Decimal:MG3G_INDSTAPER_MG36" },
            new[] { "PubblicazioneAttualeCO", "PubblicazioneAttualeCOBiz", "HM38_GAMMADOCMAN",
                "*Guid:System.Guid:HM38_GUID", "Protocollo:System.String:HM38_PROTOCOLLO" },
            new[] { "NumerazioneCO", "NumerazioneCOBiz", "CG70_NUMERDOC",
                "*DittaCg18:System.Decimal:CG70_DITTA_CG18", "*Anno:System.Decimal:CG70_ANNO",
                "*SezCg68:System.String:CG70_SEZ_CG68", "*Tipodocint:System.Decimal:CG70_TIPODOCINT" },
        };

        private static readonly string[] StatoAttuale = { "StatoAttualeCO", "StatoAttualeCOBiz", "CO4H_STATIATTUALI",
            "*Guid:System.Guid:CO4H_GUID", "Datavalidita:System.DateTime:CO4H_DATAVALIDITA" };

        /// <summary>
        /// A session that knows the document header, its lines, totals and publication, and the CO
        /// numbering; with statoAttuale, also the document's current workflow state.
        /// </summary>
        public static CoSession Documenti(bool statoAttuale = false)
        {
            var entities = statoAttuale ? Entities.Concat(new[] { StatoAttuale }).ToArray() : Entities;
            var session = new CoSession()
                .Biz("DocumentoTestataMGBiz", "DocumentoTestataMG", "MG_Documenti")
                .Biz("AnagraficaDocumentoDittaMGBiz", "AnagraficaDocumentoDittaMG", "MG_Documenti")
                .Biz("PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", "CO_Extendibility")
                .Biz("NumerazioneCOBiz", "NumerazioneCO", "CO_TabelleModulo");
            if (statoAttuale)
            {
                session.Biz("StatoAttualeCOBiz", "StatoAttualeCO", "CO_Extendibility")
                    .Single("DocumentoTestataMG", "StatoAttualeCO", "StatoAttualeCO", "Do11Guid=Guid");
            }
            foreach (var e in entities)
            {
                session.Entity(e[0], e[1], e[2], e.Skip(3).ToArray());
            }
            session
                .Children("DocumentoTestataMG", "RigheDocumento", "DocumentoCorpoMG", "Ditta=Ditta", "NumReg=NumReg")
                .Single("DocumentoTestataMG", "TotaliDocumento", "TotaleDocumentoMG", "Ditta=Ditta", "NumReg=NumReg")
                .Single("DocumentoTestataMG", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Do11Guid=Guid")
                .Open();
            // The elements again, with their format type (the descriptors are read on first use).
            var elements = new List<object[]>();
            foreach (var e in entities)
            {
                var order = 0;
                foreach (var property in e.Skip(3))
                {
                    var parts = property.Split(':');
                    var key = parts[0].StartsWith("*");
                    var name = parts[0].TrimStart('*');
                    elements.Add(new object[] { e[0], name, parts[1], key, ++order, key, false, false, null, name.StartsWith("Ditta") ? Company : 0 });
                }
            }
            FakeSql.Answer("FW_ENTITY_ELEMENT", new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "GEType:Int32" }, elements.ToArray());
            return session;
        }
    }
}
