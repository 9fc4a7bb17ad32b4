/*
 * Contract exception for a failed precondition. The protected constructor leaves the two factories
 * as the way to create it outside subclasses: one uses a fixed message, the other appends a reason
 * after "Precondition failed:".
 */
namespace SolraDex.AlyCE.Presentation
{
    public class PreconditionFailedException : DBCException
    {
        protected PreconditionFailedException(string message)
            : base(message)
        {

        }

        public static PreconditionFailedException CreateWithDefaultMessage()
        {
            return new PreconditionFailedException("Precondition failed");
        }

        public static PreconditionFailedException CreateWithReason(string reason)
        {
            return new PreconditionFailedException(string.Format("Precondition failed: {0}", reason));
        }
    }
}
