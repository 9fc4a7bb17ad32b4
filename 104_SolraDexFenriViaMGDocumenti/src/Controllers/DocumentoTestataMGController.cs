/*
 * Adds approve and decline POST operations to the Documento resource. Both go through one
 * configuration method, which differs only in the operation name and in whether the manager's
 * Approve or Decline is called. A route matches when the query string's _op equals the operation.
 * The document id is read from the URL or the form under a key such as approveId, and the
 * manager's result supplies the response body, content type and status code.
 */
namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using AlyCE.Services.Common;
    using AlyCE.Services.Common.Exceptions;
    using AlyCE.Services.Common.Results;
    using AlyCE.Services.Controllers;
    using AlyCE.Services.Controllers.Helpers;
    using Managers;
    using Nancy;
    using System;
    using System.Collections;
    using System.Collections.Generic;

    public class DocumentoTestataMGController : V1Controller
    {
        internal const string ApproveOp = "approve";
        internal const string DeclineOp = "decline";

        internal string ApproveOpId
        {
            // With ResourceName "Documento" this yields "Documento_Approva"; DeclineOpId likewise
            // gives "Documento_Rifiuta".
            get { return string.Format("{0}_Approva", this.ResourceName); }
        }

        internal string DeclineOpId
        {
            get { return string.Format("{0}_Rifiuta", this.ResourceName); }
        }

        private void PartialConstructor()
        {
            if (this.DisableRoutingConfiguration)
            {
                return;
            }

            this.ConfigureApprove();
            this.ConfigureDecline();
        }

        public override string ResourceName
        {
            get { return "Documento"; }
        }

        private void ConfigureApprove()
        {
            this.ConfigureApproveOrDecline(this.ApproveOpId, ApproveOp, true);
        }

        private void ConfigureDecline()
        {
            this.ConfigureApproveOrDecline(this.DeclineOpId, DeclineOp, false);
        }

        private void ConfigureApproveOrDecline(string opId, string op, bool isApproving)
        {
            // For op "approve" the key is "approveId", and the route pattern below becomes
            // "{approveId?}", so the id segment is optional.
            string key = string.Format("{0}Id", op);
            this.AddToPost<DocumentoTestataMGManager>(
                opId,
                pms =>
                {
                    var id = (string)((dynamic)pms.UrlVariables)[key];
                    // When the URL carries no id, the posted form is searched for the same key,
                    // and any value found there is converted to a string.
                    if (string.IsNullOrEmpty(id))
                    {
                        var form = (IDictionary<string, object>)this.Request.Form;
                        object valueObj;
                        if (form.TryGetValue(key, out valueObj))
                        {
                            id = Convert.ToString(valueObj);
                        }
                    }

                    // An id that is missing from both the URL and the form ends in a
                    // BadRequestException that names the key.
                    if (string.IsNullOrEmpty(id))
                    {
                        string msg = string.Format("mandatory parameter '{0}' not specified", key);
                        throw new BadRequestException(msg);
                    }

                    var p = new ApproveOrDeclineParams(id, pms.AdditionalParams);
                    ApproveOrDeclineResult r;
                    if (isApproving)
                        r = pms.Manager.Approve(p);
                    else
                        r = pms.Manager.Decline(p);
                    Response response = (Response)r.Content;
                    response.ContentType = r.ContentType;
                    response.StatusCode = (HttpStatusCode)r.StatusCode;
                    return response;
                },
                pattern: string.Format("{{{0}?}}", key),
                condition: ctx =>
                    {
                        dynamic urlVariables = ctx.Request.Query;
                        var urlOp = RequestUtils.TryGetDynamicValue<string>(urlVariables, "_op");
                        // Case is ignored, so ?_op=Decline selects the decline route; without _op
                        // neither route matches.
                        return string.Equals(op, urlOp, StringComparison.OrdinalIgnoreCase);
                    });
        }

        public DocumentoTestataMGController()
        {
            this.PartialConstructor();
        }

        /// <summary>
        /// Forwards the flag to the base constructor; PartialConstructor then checks
        /// DisableRoutingConfiguration and adds no routes when it is set.
        /// </summary>
        internal DocumentoTestataMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            this.PartialConstructor();
        }
    }
}
