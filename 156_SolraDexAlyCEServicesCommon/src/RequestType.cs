/*
 * Request methods, as chosen by INotifyConfigurationDTO.RequestType; Get, with value 0, is the
 * default.
 */
namespace SolraDex.AlyCE.Services.Common
{
    public enum RequestType
    {
        Get = 0,

        Post = 1,

        Put = 2,

        Delete = 3
    }
}
