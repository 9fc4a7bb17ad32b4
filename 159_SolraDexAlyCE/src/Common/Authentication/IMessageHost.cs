/*
 * Lets a type expose a MessageContainer holding its messages.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public interface IMessageHost
  {
    Messages.MessageContainer MessageBag { get; }
  }
}
