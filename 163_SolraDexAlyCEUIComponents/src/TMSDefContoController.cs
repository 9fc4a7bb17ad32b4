/*
 * Extends the multi-text controller so that the one add-part render action produced by the base
 * class is returned with the SkipChangeEventWhenEquals attribute set to true.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.DomainModel.Logistica;
using SolraDex.AlyCE.Query.Common;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Client.Logistica;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Metadata;
using SolraDex.AlyCE.UI.Common.Groups;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSDefContoController : BaseMultiTextController
    {
        #region Costruttore
        public TMSDefContoController(BaseComponent component, SolraDex.AlyCE.UI.Common.Programs.IMessageBroker broker) : base(component, broker)
        {
        }
        #endregion
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            // Single throws unless the base yields exactly one action, and because this method is
            // an iterator, that check runs only when the caller enumerates the result.
            var r = base.InternalCreateAddParts().Single();
            r.SetAttribute("SkipChangeEventWhenEquals", true);
            yield return r;
        }
    }
}
