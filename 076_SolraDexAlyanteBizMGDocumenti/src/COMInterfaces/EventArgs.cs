// The arguments of the events that the document engine raises (warnings on the document,
// transactions, progress, promotions).
namespace SolraDex.Alyante.Biz.MG_Documenti.COMInterfaces
{
    using System;

    internal class WarningOccurredEventArgs : EventArgs { }

    internal class WarningAntiriciclaggioOccurredEventArgs : EventArgs { }

    internal class WarningCartaCreditoOccurredEventArgs : EventArgs { }

    internal class WarningEsigibilitaDifferitaEventArgs : EventArgs { }

    internal class WarningIVA21OccurredEventArgs : EventArgs { }

    internal class WarningIVA22OccurredEventArgs : EventArgs { }

    internal class AfterBeginTransactionEventArgs : EventArgs { }

    internal class AfterCommitTransactionEventArgs : EventArgs { }

    internal class BeforeBeginTransactionEventArgs : EventArgs { }

    internal class BeforeCommitTransactionEventArgs : EventArgs { }

    internal class AvanzamentoEventArgs : EventArgs { }

    internal class BeforeRichiestaAttivazionePromozioniEventArgs : EventArgs { }
}
