// Stand-in for Nancy 1.x's RedirectResponse (Nancy.Responses), written from its caller in 009.
namespace Nancy.Responses
{
    public class RedirectResponse : Response
    {
        public enum RedirectType
        {
            Permanent,
            Temporary,
            SeeOther
        }

        public RedirectResponse(string location, RedirectType type = RedirectType.SeeOther)
        {
            Headers["Location"] = location;
            ContentType = "text/html";
            StatusCode = type == RedirectType.Permanent ? HttpStatusCode.MovedPermanently
                : type == RedirectType.Temporary ? HttpStatusCode.TemporaryRedirect
                : HttpStatusCode.SeeOther;
        }
    }
}
