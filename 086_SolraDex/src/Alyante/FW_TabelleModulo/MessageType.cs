namespace SolraDex.Alyante.FW_TabelleModulo
{
    /// <summary>
    /// This enumeration is used to retrive the type of the Message.
    /// </summary>
    public enum MessageType
    {
        /// <summary>
        /// Send Message.
        /// </summary>
        MessageSent = 0, 
        /// <summary>
        /// Receive Message.
        /// </summary>
        MessageReceived = 1, 
        /// <summary>
        /// Message expire.
        /// </summary>
        MessageExpire = 2,
        /// <summary>
        /// Message Activity
        /// </summary>
        MessageActivity = 3,
        /// <summary>
        /// Admin Message Activity
        /// </summary>
        MessageAdmin  = 4,
        /// <summary>
        /// Generic message (the notice of a system event).
        /// </summary>
        Generic = 5,
        /// <summary>
        /// Personal message: the only type that keeps its expiry date.
        /// </summary>
        Personal = 6
    }
}
