/*
 * Int-backed enum with explicit values 0 to 3, so an uninitialized field defaults to
 * ElaborazioneRischioSingola.
 */
namespace SolraDex.AlyCE.UI.Common.Messages
{
    public enum EnumTipoElaborazioneRischio : int
    {
        ElaborazioneRischioSingola = 0,
        ElaborazioneRischioMultipla = 1,
        ElaborazioneRischioSingolaNoScheda = 2,
        ElaborazioneRischioSingolaSoloScheda = 3
    }
}
