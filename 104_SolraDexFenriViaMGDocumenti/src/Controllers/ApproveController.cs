/*
 * Registers one POST operation that checks a product license. Requests whose query string carries
 * _op=checkLicense reach ApproveManager.CheckLicense, and the content of the manager's
 * NotifyResult becomes the response body.
 */
namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using AlyCE.Services.Common;
    using AlyCE.Services.Common.Results;
    using AlyCE.Services.Controllers;
    using AlyCE.Services.Controllers.Helpers;
    using Managers;
    using Nancy;

    public class ApproveController : V1Controller
    {
        internal const string Name = "Approve";
        internal const string CheckLicense = "checkLicense";

        public override RequestContext Capabilities
        {
            // Only the Post request context is declared, which matches the single AddToPost
            // registration below.
            get { return RequestContext.Post; }
        }

        public ApproveController()
        {
            this.ConfigureCheckLicense();
        }

        private void ConfigureCheckLicense()
        {
            this.AddToPost<ApproveManager>(
                CheckLicense,
                pms => 
                {
                    NotifyResult result = pms.Manager.CheckLicense();
                    return (Response)result.Content;
                },
                pattern:string.Format("{{._op={0}?}}",CheckLicense),
                condition: ctx =>
                    {
                        dynamic urlVariables = ctx.Request.Query;
                        var op = RequestUtils.TryGetDynamicValue<string>(urlVariables, "_op");
                        // Case is ignored, so ?_op=CHECKLICENSE also selects this route; a missing
                        // _op gives null, which never equals the constant.
                        bool result = string.Equals(CheckLicense, op, System.StringComparison.OrdinalIgnoreCase);
                        return result;
                    }
                    );
        }
    }
}
