/*
 * Flattens a Nancy request body into a string-to-string dictionary. It reads a JSON object when
 * the content type is exactly application/json, and Nancy's parsed form fields otherwise.
 */
using Nancy;
using Nancy.Extensions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;

namespace SolraDex.FenriVia.WFO.Controllers
{
    internal static class FormHelper
    {
        internal static IDictionary<string, string> TakeParamsFromRequest(NancyContext ctx)
        {
            var bodyType = ctx.Request.Headers.ContentType;
            dynamic bodyParams;

            // The match is exact, so a header with parameters, such as a charset suffix, falls
            // through to the form branch.
            if (string.Equals("application/json", bodyType))
            {
                bodyParams = JsonConvert.DeserializeObject(ctx.Request.Body.AsString());
                if (bodyParams == null)
                    throw new InvalidOperationException("expected 'application/json' body not valid");
            }
            else
            {
                bodyParams = ctx.Request.Form;
            }

            var pars = new Dictionary<string, string>();

            // JSON object members arrive as JProperty, while form entries arrive as key names that
            // are looked up back in the form.
            foreach (var prop in bodyParams)
            {
                var jprop = prop as Newtonsoft.Json.Linq.JProperty;
                if (jprop != null)
                {
                    var name = jprop.Name;
                    string value = Convert.ToString(jprop.Value.Value<object>());

                    // Add throws if a name repeats.
                    pars.Add(name, value);
                }
                else
                {
                    string member = Convert.ToString((object)bodyParams[prop]);

                    pars.Add(prop, member);
                }
            }

            return pars;
        }
    }
}
