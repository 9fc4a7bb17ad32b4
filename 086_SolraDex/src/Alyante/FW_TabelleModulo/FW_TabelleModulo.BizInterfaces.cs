// The biz and service interfaces of FW_TabelleModulo that its biz classes implement and that
// BizFactory resolves to the classes of SolraDex.Alyante.Biz.FW_TabelleModulo.
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.LongOperationEngine;

    /// <summary>
    /// The biz of the user groups (FW06_GROUPUSR).
    /// </summary>
    public interface IGruppoFWBiz : ITypedBiz<GruppoFW, GruppoFW.GruppoFWKey, GruppoFWSet>
    {
    }

    /// <summary>
    /// The biz of the memberships of users in groups.
    /// </summary>
    public interface IAssociazioneGruppoUtenteFWBiz : ITypedBiz<AssociazioneGruppoUtenteFW, AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey, AssociazioneGruppoUtenteFWSet>
    {
    }

    public interface IMessaggioEventoGestionaleFWBiz : ITypedBiz<MessaggioEventoGestionaleFW, MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFWKey, MessaggioEventoGestionaleFWSet>
    {
    }

    public interface IMessaggioAttivazioneEventoGestionaleFWBiz : ITypedBiz<MessaggioAttivazioneEventoGestionaleFW, MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey, MessaggioAttivazioneEventoGestionaleFWSet>
    {
    }

    public interface ILogEventoGestionaleFWBiz : ITypedBiz<LogEventoGestionaleFW, LogEventoGestionaleFW.LogEventoGestionaleFWKey, LogEventoGestionaleFWSet>
    {
    }

    public interface IEventoGestionaleFWBiz : ITypedBiz<EventoGestionaleFW, EventoGestionaleFW.EventoGestionaleFWKey, EventoGestionaleFWSet>
    {
    }

    public interface IDestinatarioParametricoFWBiz : ITypedBiz<DestinatarioParametricoFW, DestinatarioParametricoFW.DestinatarioParametricoFWKey, DestinatarioParametricoFWSet>
    {
    }

    public interface IAzioneEventoGestionaleFWBiz : ITypedBiz<AzioneEventoGestionaleFW, AzioneEventoGestionaleFW.AzioneEventoGestionaleFWKey, AzioneEventoGestionaleFWSet>
    {
    }

    public interface IAttivazioneEventoWFOFWBiz : ITypedBiz<AttivazioneEventoWFOFW, AttivazioneEventoWFOFW.AttivazioneEventoWFOFWKey, AttivazioneEventoWFOFWSet>
    {
    }

    public interface IAttivazioneEventoGestionaleFWBiz : ITypedBiz<AttivazioneEventoGestionaleFW, AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey, AttivazioneEventoGestionaleFWSet>
    {
    }

    public interface IArgomentoBaseEventoGestionaleFWBiz : ITypedBiz<ArgomentoBaseEventoGestionaleFW, ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey, ArgomentoBaseEventoGestionaleFWSet>
    {
    }

    /// <summary>
    /// The long operation of EntityLopFW, run by the long-operation engine.
    /// </summary>
    public interface IEntityLopFWBiz : ILongOperationBiz
    {
    }

    /// <summary>
    /// The business-event log engine: each pass returns how many logs it handled and reports its
    /// error through elaborationError.
    /// </summary>
    public interface ILogEventoGestionaleService : IServiceActivation
    {
        long ElaboraLogRiepilogativo(out string elaborationError);
        long ElaboraLogTempoReale(out string elaborationError);
    }
}
