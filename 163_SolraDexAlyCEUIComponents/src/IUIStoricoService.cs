/*
 * Bundles UI, view-model, focus, message, program-start and dirty services into one service
 * identified by a Guid.
 */
using System;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    interface IUIStoricoService : 
        IUIService,
        IViewModelService,
        IFocusService,
        IMessageContextService,
        IStartProgramService,
        IDirtyService {

            System.Guid Guid { get; }

    }
}
