/*
 * Lets a type expose its messages as a MessageList.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public interface IMessageList
  {
    Messages.MessageList MessageList { get; }
  }
}
