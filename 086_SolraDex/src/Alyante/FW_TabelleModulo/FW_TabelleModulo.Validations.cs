// The validation classes that the entities NotificaAppMobileFW and
// MessaggioAttivazioneEventoGestionaleFW name in their MetadataType and that the model lacked.
namespace SolraDex.Alyante.FW_TabelleModulo
{
    /// <summary>
    /// Holds no rules, so it adds no checks for NotificaAppMobileFW.
    /// </summary>
    public class NotificaAppMobileFW_Validations
    {
    }

    /// <summary>
    /// Holds no rules, so it adds no checks for MessaggioAttivazioneEventoGestionaleFW.
    /// </summary>
    public class MessaggioAttivazioneEventoGestionaleFW_Validations
    {
    }
}
