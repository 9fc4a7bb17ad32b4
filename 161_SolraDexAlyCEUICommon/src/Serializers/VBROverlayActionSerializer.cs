/*
 * Turns a message part that holds a VBROverlayAction into a small JSON object carrying the
 * action's overlay value. A part holding any other value type raises ArgumentException.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Shared.Exceptions;
using SolraDex.AlyCE.UI.Shared.Messages;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Serializers
{
    internal class VBROverlayActionSerializer
    {
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        public static JObject SerializeVBROverlayAction(KeyValuePair<string, object> part)
        {

            if (!(part.Value is VBROverlayAction))
            {
                throw new ArgumentException("Impossibile serializzare oggetti di tipo diverso da VBROverlayAction");
            }

            var az = (VBROverlayAction)part.Value;

            var jo = new JObject();
            // The action is always written as the constant "system" rather than taken from the
            // object. Only Overlay comes from the object, and the part's key is not written.
            jo.Add(new JProperty("action", "system"));
            jo.Add(new JProperty("overlay", az.Overlay));
            return jo;
        }
    }
}
