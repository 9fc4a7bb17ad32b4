/*
 * Message levels numbered 0 to 4, from Message to Error.
 */
namespace SolraDex.AlyCE.Common.Messages
{
  public enum MessageLevel
  {
    Message = 0,
    Info = 1,
    Attention = 2,
    Warning = 3,
    Error = 4
  }
}
