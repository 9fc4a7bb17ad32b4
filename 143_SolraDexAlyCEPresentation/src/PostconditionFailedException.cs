/*
 * Contract exception for a failed postcondition. The protected constructor leaves the two
 * factories as the way to create it outside subclasses: one uses a fixed message, the other
 * appends a reason after "Postcondition failed:".
 */
namespace SolraDex.AlyCE.Presentation
{
    public class PostconditionFailedException : DBCException
    {
        protected PostconditionFailedException(string message)
            : base(message)
        {

        }

        public static PostconditionFailedException CreateWithDefaultMessage()
        {
            return new PostconditionFailedException("Postcondition failed");
        }

        public static PostconditionFailedException CreateWithReason(string reason)
        {
            return new PostconditionFailedException(string.Format("Postcondition failed: {0}", reason));
        }
    }
}
