/*
 * The Error status. Its description is empty while stopped and "Got an error" when started without
 * a message. ThrowException raises the current description as an ErrorStatusException, and a null
 * restore action becomes a no-op.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public class ErrorStatus : Status, IErrorStatus
    {
        protected ErrorStatus()
            : base("Got an error", "")
        {
        }

        public static ErrorStatus Create()
        {
            return new ErrorStatus();
        }

        public override string Name
        {
            get { return "Error"; }
        }

        public void ThrowException(System.Action restoreFunction)
        {
            throw ErrorStatusException.Create(Description, restoreFunction==null? () => {} : restoreFunction);
        }
    }
}
