// The biz classes of FW_TabelleModulo that its services create through BizFactory (by their
// I*Biz interfaces) and the data access classes of every biz that had none, in the generated
// pattern of the module's other biz: BizFactory and the DAL factory find them by the biz name
// of the metadata.
using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class MessaggioEventoGestionaleFWBiz : BaseBiz<MessaggioEventoGestionaleFW, MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFWKey, MessaggioEventoGestionaleFWSet>, IMessaggioEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "MessaggioEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public MessaggioEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class MessaggioEventoGestionaleFWBizDal : BaseDal<MessaggioEventoGestionaleFW, MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFWKey, MessaggioEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return MessaggioEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class MessaggioAttivazioneEventoGestionaleFWBiz : BaseBiz<MessaggioAttivazioneEventoGestionaleFW, MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey, MessaggioAttivazioneEventoGestionaleFWSet>, IMessaggioAttivazioneEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "MessaggioAttivazioneEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public MessaggioAttivazioneEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class MessaggioAttivazioneEventoGestionaleFWBizDal : BaseDal<MessaggioAttivazioneEventoGestionaleFW, MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey, MessaggioAttivazioneEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return MessaggioAttivazioneEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class LogEventoGestionaleFWBiz : BaseBiz<LogEventoGestionaleFW, LogEventoGestionaleFW.LogEventoGestionaleFWKey, LogEventoGestionaleFWSet>, ILogEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "LogEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public LogEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class LogEventoGestionaleFWBizDal : BaseDal<LogEventoGestionaleFW, LogEventoGestionaleFW.LogEventoGestionaleFWKey, LogEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return LogEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class EventoGestionaleFWBiz : BaseBiz<EventoGestionaleFW, EventoGestionaleFW.EventoGestionaleFWKey, EventoGestionaleFWSet>, IEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "EventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public EventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class EventoGestionaleFWBizDal : BaseDal<EventoGestionaleFW, EventoGestionaleFW.EventoGestionaleFWKey, EventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return EventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class DestinatarioParametricoFWBiz : BaseBiz<DestinatarioParametricoFW, DestinatarioParametricoFW.DestinatarioParametricoFWKey, DestinatarioParametricoFWSet>, IDestinatarioParametricoFWBiz
    {
        public static class Informations
        {
            public const string BizName = "DestinatarioParametricoFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public DestinatarioParametricoFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class DestinatarioParametricoFWBizDal : BaseDal<DestinatarioParametricoFW, DestinatarioParametricoFW.DestinatarioParametricoFWKey, DestinatarioParametricoFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return DestinatarioParametricoFWBiz.Informations.BizName; }
        }
    }

    public class AzioneEventoGestionaleFWBiz : BaseBiz<AzioneEventoGestionaleFW, AzioneEventoGestionaleFW.AzioneEventoGestionaleFWKey, AzioneEventoGestionaleFWSet>, IAzioneEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "AzioneEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AzioneEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class AzioneEventoGestionaleFWBizDal : BaseDal<AzioneEventoGestionaleFW, AzioneEventoGestionaleFW.AzioneEventoGestionaleFWKey, AzioneEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return AzioneEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class AttivazioneEventoWFOFWBiz : BaseBiz<AttivazioneEventoWFOFW, AttivazioneEventoWFOFW.AttivazioneEventoWFOFWKey, AttivazioneEventoWFOFWSet>, IAttivazioneEventoWFOFWBiz
    {
        public static class Informations
        {
            public const string BizName = "AttivazioneEventoWFOFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AttivazioneEventoWFOFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class AttivazioneEventoWFOFWBizDal : BaseDal<AttivazioneEventoWFOFW, AttivazioneEventoWFOFW.AttivazioneEventoWFOFWKey, AttivazioneEventoWFOFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return AttivazioneEventoWFOFWBiz.Informations.BizName; }
        }
    }

    public class AttivazioneEventoGestionaleFWBiz : BaseBiz<AttivazioneEventoGestionaleFW, AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey, AttivazioneEventoGestionaleFWSet>, IAttivazioneEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "AttivazioneEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AttivazioneEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class AttivazioneEventoGestionaleFWBizDal : BaseDal<AttivazioneEventoGestionaleFW, AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey, AttivazioneEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return AttivazioneEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class ArgomentoBaseEventoGestionaleFWBiz : BaseBiz<ArgomentoBaseEventoGestionaleFW, ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey, ArgomentoBaseEventoGestionaleFWSet>, IArgomentoBaseEventoGestionaleFWBiz
    {
        public static class Informations
        {
            public const string BizName = "ArgomentoBaseEventoGestionaleFWBiz";
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ArgomentoBaseEventoGestionaleFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }
    }

    public class ArgomentoBaseEventoGestionaleFWBizDal : BaseDal<ArgomentoBaseEventoGestionaleFW, ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey, ArgomentoBaseEventoGestionaleFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return ArgomentoBaseEventoGestionaleFWBiz.Informations.BizName; }
        }
    }

    public class MessaggioFWBizDal : BaseDal<MessaggioFW, MessaggioFW.MessaggioFWKey, MessaggioFWSet>
    {
        protected override string MetaDataBizName
        {
            get { return MessaggioFWBiz.Informations.BizName; }
        }
    }
}
