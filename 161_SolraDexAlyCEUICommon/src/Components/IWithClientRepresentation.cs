/*
 * Internal, since it has no access modifier; it flags whether a component exists on the client.
 */
namespace SolraDex.AlyCE.UI.Common.Components
{
  interface IWithClientRepresentation
  {
    bool ExistsOnClient { get; set; }
  }
}
