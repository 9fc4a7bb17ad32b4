using System;
using apd.Sockets;

namespace QuaveVan
{
    #region Socket Events

    /// <summary>
    /// Delegate for OnConnect event
    /// </summary>
    /// <param name="apdSocket">The socket that the event applies to.</param>
    public delegate void ApdSocketEventListenerOnConnect(ApdSocket apdSocket);

    /// <summary>
    /// Delegate for OnDisconnect event
    /// </summary>
    /// <param name="apdSocket">The socket that the event applies to.</param>
    public delegate void ApdSocketEventListenerOnDisconnect(ApdSocket apdSocket);

    /// <summary>
    /// Delegate for OnError event
    /// </summary>
    /// <param name="apdSocket">The socket that the event applies to.</param>
    /// <param name="error">The error</param>
    public delegate void ApdSocketEventListenerOnError(ApdSocket apdSocket, Exception error);

    /// <summary>
    /// Delegate for OnMessage event  
    /// </summary>
    /// <param name="apdSocket">The socket that the event applies to.</param>
    /// <param name="message">Returns a message complete message</param>
    public delegate void ApdSocketEventListenerOnMessage(ApdSocket apdSocket, string message);

    #endregion
    #region middleware socket handling
    /// <summary>
    /// Server states, from Stopped through Inactive.
    /// </summary>
    public enum ServerStatus
    {
        Stopped,
        Active,
        Maxsession,
        Deleted,
        Fault,
        Normal,
        Inactive
    }
    #endregion
}
