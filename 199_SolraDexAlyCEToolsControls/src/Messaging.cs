namespace SolraDex.AlyCE.Tools.Controls.Messaging
{
    /// <summary>Tells that a long operation started or ended, with its text.</summary>
    public class WorkingNotificationMessage
    {
        public WorkingNotificationMessage(bool isWorking, string message)
        {
            IsWorking = isWorking;
            Message = message;
        }

        public bool IsWorking { get; private set; }
        public string Message { get; private set; }
    }

    /// <summary>Tells of an error to show.</summary>
    public class ErrorNotificationMessage
    {
        public ErrorNotificationMessage(string message)
        {
            Message = message;
        }

        public string Message { get; private set; }
    }
}
