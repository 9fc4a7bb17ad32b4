/*
 * Notification settings: a URL, the RequestType to use and an optional ActivationId.
 */
namespace SolraDex.AlyCE.Services.Common
{
    public interface INotifyConfigurationDTO
    {
        string Url { get; set; }
        int? ActivationId { get; set; }
        RequestType RequestType { get; set; }
    }
}
