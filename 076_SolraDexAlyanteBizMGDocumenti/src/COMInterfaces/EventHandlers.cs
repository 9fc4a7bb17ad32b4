/*
 * Delegate types for transaction begin and commit, progress and promotion-activation events, each
 * taking a sender plus a dedicated EventArgs type. They are declared in the COMInterfaces
 * namespace, apart from the handlers in UCOMEvents.cs.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti.COMInterfaces
{
    internal delegate void AfterBeginTransactionEventHandler(object sender, AfterBeginTransactionEventArgs e);

    internal delegate void AfterCommitTransactionEventHandler(object sender, AfterCommitTransactionEventArgs e);

    internal delegate void AvanzamentoEventHandler(object sender, AvanzamentoEventArgs e);

    internal delegate void BeforeBeginTransactionEventHandler(object sender, BeforeBeginTransactionEventArgs e);

    internal delegate void BeforeCommitTransactionEventHandler(object sender, BeforeCommitTransactionEventArgs e);

    internal delegate void BeforeRichiestaAttivazionePromozioniEventHandler(object sender, BeforeRichiestaAttivazionePromozioniEventArgs e);
}
