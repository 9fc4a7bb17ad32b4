/*
 * Controller contract for a multi-part text field; validation responses go to one part by index.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Controllers;

namespace SolraDex.AlyCE.UI.Components {
    public interface IMultiTextController :IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates {

        void SendValidationResponseCurrentPart(int index, IDictionary<string, object> validationResponse);
    }
}
