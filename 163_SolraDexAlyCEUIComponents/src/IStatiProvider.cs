/*
 * Lists the kinds of state and the provider a state control uses to show or hide its grid program,
 * open history, notify the view model and select a state.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    enum TipoStato {
        Standard,
        Decisionale,
        Autorizzato,
        NonAutorizzato
    }

    interface IStatiProvider : IComplexControlService, IWithBinderService {
        string DefaultLabelColor { get; }
        IWithStatoAttuale WithStatoAttuale { get; }
        void ShowGridProgram();
        void HideGridProgram();
        void StartStoricoGridProgram();
        void NotificaViewModel();
        void SelectState(Int16 idFlusso, Int16 idStato, DateTime date);
    }

}
