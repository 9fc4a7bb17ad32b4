/*
 * Serves ClienteFornitoreMG with CliFor as the id key, and asks for COM support only on Insert,
 * Inferiti and Update. When a new entity is mapped from a DTO, it first fills the DTO's missing
 * classification values from the entity's own values. The base mapping then copies the DTO onto
 * the entity.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;
    using System.Collections.Generic;
    using SolraDex.AlyCE.Services.Common;

    //SolraDex.Alyante.ClienteFornitoreMG
    public class ClienteFornitoreMGManager : BaseManager<ClienteFornitoreMGDTO>
    {
        internal const string ManagerRootEntityName = "ClienteFornitoreMG";

        protected override string RootEntityIdKey
        {
            get
            {
                return "CliFor";
            }
        }

        public override bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            switch (context)
            {
                case RequestContext.Insert:
                    case RequestContext.Inferiti:
                    case RequestContext.Update:
                    return true;
                default:
                    return false;
            }
        }

        protected override BaseEntity MapEntityImplementation(ClienteFornitoreMGDTO dto, BaseEntity existingEntity)
        {
            if (dto == null)
            {
                throw new System.ArgumentNullException("dto");
            }
            if (existingEntity == null)
            {
                throw new System.ArgumentNullException("existingEntity");
            }

            // Only entities in State.Inserted get defaults; for any other state the DTO goes to
            // the base as received.
            if (existingEntity.State == State.Inserted)
            {
                var cliFor = (ClienteFornitoreMG)existingEntity;

                //load default parameters
                if (dto.DatiClassificazione == null)
                {
                    // A missing block is created so the checks below can read it; this modifies
                    // the caller's DTO.
                    dto.DatiClassificazione = 
                        new FenriVia.MG_TabelleModulo.DTO.CliForClassificazioniMGDTO();
                }

                // A null or empty Indtestof2 takes the entity's value.
                if (string.IsNullOrEmpty(dto.DatiClassificazione.Indtestof2))
                {
                    dto.DatiClassificazione.Indtestof2 = 
                        cliFor.DatiClassificazione.Indtestof2;
                }
                // A date whose date part equals DateTime.MinValue, as with default(DateTime),
                // counts as unset. For example, a Datacreaz of default(DateTime) is replaced by
                // the entity's Datacreaz, while any other date is kept.
                if (System.DateTime.Compare(System.DateTime.MinValue.Date, dto.DatiClassificazione.Datacreaz.Date) == 0)
                {
                    dto.DatiClassificazione.Datacreaz = cliFor.DatiClassificazione.Datacreaz;
                }
                if (System.DateTime.Compare(System.DateTime.MinValue.Date, dto.DatiClassificazione.Dataultvar.Date) == 0)
                {
                    dto.DatiClassificazione.Dataultvar = cliFor.DatiClassificazione.Dataultvar;
                }
            }

            // The base mapping runs after the defaults, so it sees the filled DTO.
            return base.MapEntityImplementation(dto, existingEntity);
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }

        public ClienteFornitoreMGManager()
        {
        }
    }
}
