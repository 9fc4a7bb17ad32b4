/*
 * Contract for the relay steps: read pending messages, send one to the portal, then record its
 * state.
 */
using System.Collections.Generic;

namespace TeamPortalWSClient
{
    public interface ITpOperations
    {
        List<MessageDTO> ExtractNotProcessedMessages();
        bool SetMessageState_Processed(int idMessage, int messageState);
        ReplyDescriptor NotifyToPortal(MessageDTO m);
    }
}
