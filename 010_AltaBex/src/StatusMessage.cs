namespace AltaBex
{
    /// <summary>
    /// A progress line of an installation phase or a self-test: its text, and whether it tells of
    /// a step that went well.
    /// </summary>
    public class StatusMessage
    {
        public StatusMessage(string message, bool isOk)
        {
            Message = message;
            IsOk = isOk;
        }

        public string Message { get; set; }

        public bool IsOk { get; set; }

        public override string ToString()
        {
            return Message;
        }
    }
}
