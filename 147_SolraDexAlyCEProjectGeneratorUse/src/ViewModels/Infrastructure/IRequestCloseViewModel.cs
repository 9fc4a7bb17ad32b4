using System;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure
{
    /// <summary>Defines a view model which may raise a request of close, for forcing the exit from a specific window or view.</summary>
    internal interface IRequestCloseViewModel
    {
        /// <summary>Event to request the current view model to be closed.</summary>
        event EventHandler<bool> RequestClose;
    }
}
