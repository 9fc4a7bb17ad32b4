/*
 * Callback delegate that receives a ProgramInfoResponse for an external caller.
 */
namespace SolraDex.AlyCE.UI.Common.Models
{
    public delegate void ExternalCallerInfoResponse(Messages.ProgramInfoResponse response);
}
