/*
 * Specializes BaseBiz for ParametroMagazzinoMG and also implements IParametroMagazzinoBizContract;
 * GetParametriMagazzino reads the current session, turns its company code into a decimal key and
 * returns the result of the inherited Read for that key.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Exceptions;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Shared.Contracts.Biz;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;

    public class ParametroMagazzinoMGBiz : BaseBiz<ParametroMagazzinoMG, ParametroMagazzinoMG.ParametroMagazzinoMGKey, ParametroMagazzinoMGSet>, IParametroMagazzinoMGBiz, IParametroMagazzinoBizContract
    {
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ParametroMagazzinoMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public IParametroMagazzinoContract GetParametriMagazzino()
        {
            var session = FrameworkServices.Session;
            // Both checks must pass before the company code is read below; a missing session or
            // configuration fails with MissingMemberException instead of a NullReferenceException.
            if (session == null || session.UserConfiguration == null)
                throw new MissingMemberException("Session and UserConfiguration are required to reading IParametriMagazzinoContract");

            // For example, a company code of 18 yields the key DittaCg18 = 18, so that company's
            // parameters are read; a null code converts to 0.
            var dittaCg18 = Convert.ToDecimal(session.UserConfiguration.CompanyCode);
            var key = new ParametroMagazzinoMG.ParametroMagazzinoMGKey { DittaCg18 = dittaCg18 };
            // The value Read returns is handed back directly as the contract type, with no further
            // check in this method.
            return Read(key);
        }

        public static class Informations
        {
            public const string BizName = "ParametroMagazzinoMGBiz";
        }
    }
}
