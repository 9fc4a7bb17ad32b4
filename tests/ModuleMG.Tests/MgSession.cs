// Test helper: the metadata of the MG entities the tests use (biz, properties, columns and
// relations), queued on the CO tests' session builder as the descriptors tables would hold them.
using ModuleCO.Tests;

namespace ModuleMG.Tests
{
    public static class MgSession
    {
        private const string Component = "MG_TabelleModulo";

        /// <summary>Customers/suppliers with their classification, and the CO numbering of new codes.</summary>
        public static CoSession CliFor(CoSession session)
        {
            return session
                .Biz("ClienteFornitoreMGBiz", "ClienteFornitoreMG", Component)
                .Entity("ClienteFornitoreMG", "ClienteFornitoreMGBiz", "CG44_CLIFOR",
                    "*DittaCg18:System.Decimal:CG44_DITTA_CG18", "*TipoCf:System.Decimal:CG44_TIPOCF",
                    "*CliFor:System.Decimal:CG44_CLIFOR", "CodiceCg16:System.Int32:CG44_CODICE_CG16", "Guid:System.Guid:CG44_GUID")
                .Entity("CliForClassificazioniMG", "ClienteFornitoreMGBiz", "MG31_CLIFORCLASS",
                    "*DittaCg18:System.Decimal:MG31_DITTA_CG18", "*TipocfCg44:System.Decimal:MG31_TIPOCF_CG44",
                    "*CliforCg44:System.Decimal:MG31_CLIFOR_CG44", "Indtestof2:System.String:MG31_INDTESTOF2")
                .Single("ClienteFornitoreMG", "DatiClassificazione", "CliForClassificazioniMG",
                    "DittaCg18=DittaCg18", "TipoCf=TipocfCg44", "CliFor=CliforCg44")
                // Customers are published to the document archive (BaseBizWithDMS).
                .Single("ClienteFornitoreMG", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Guid=Guid")
                .Biz("PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", "CO_Extendibility")
                .Entity("PubblicazioneAttualeCO", "PubblicazioneAttualeCOBiz", "HM38_GAMMADOCMAN", "*Guid:System.Guid:HM38_GUID")
                .Biz("NumerazioneCOBiz", "NumerazioneCO", "CO_TabelleModulo")
                .Entity("NumerazioneCO", "NumerazioneCOBiz", "CG70_NUMERDOC",
                    "*DittaCg18:System.Decimal:CG70_DITTA_CG18", "*Anno:System.Decimal:CG70_ANNO",
                    "*SezCg68:System.String:CG70_SEZ_CG68", "*Tipodocint:System.Decimal:CG70_TIPODOCINT");
        }
    }
}
