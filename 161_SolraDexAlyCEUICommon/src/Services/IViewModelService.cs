/*
 * Services a view model calls on its view: focus, message context and program start, plus message
 * boxes, status text, progress bars, closing the form and hypermedia.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IViewModelService : IFocusService, IMessageContextService, IStartProgramService
    {
        /// <summary>
        /// The user's choice arrives through the callback, since the method returns nothing.
        /// </summary>
        void ShowMessageBox(String title, String message, TMSMessageBox.Style style, Action<TMSMessageBox.Result> callback);

        void ShowStatusBar(String message);

        IProgressReport ShowProgressBar(Boolean indeterminate);

        void CloseForm();

        void StartHypermedia(decimal? codiceHypermedia, ExternalCallerInfoResponse callback);
    }
}
