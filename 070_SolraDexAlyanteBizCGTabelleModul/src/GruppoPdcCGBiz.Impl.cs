/*
 * Reads a company's chart-of-accounts group (GruppoPdcCG). Each public lookup first finds the
 * company's group number with a SQL query that joins the chart descriptions to the company
 * management table. It then reads the entity by that number through BaseBiz.
 * ReadGruppoPDCForAziendaCorrente takes the company from the session, while
 * ReadGruppoPDCForAzienda takes it as an argument. A company with no matching row resolves to
 * group 0.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using System;
    using System.Data;
    using System.Data.Common;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.Alyante.CG_TabelleModulo;

    public class GruppoPdcCGBiz : BaseBiz<GruppoPdcCG, GruppoPdcCG.GruppoPdcCGKey, GruppoPdcCGSet>, IGruppoPdcCGBiz
    {
        /// <summary>
        /// Kept for existing callers; it only forwards to ReadGruppoPDCForAzienda. Because the
        /// Obsolete flag is false, using it is a warning rather than an error.
        /// </summary>
        [Obsolete("Usare 'ReadGruppoPDCForAzienda'")]
        public IGruppoPDCContract Read(int azienda)
        {
            return this.ReadGruppoPDCForAzienda(azienda);
        }

        public IGruppoPDCContract ReadGruppoPDCForAzienda(int azienda)
        {
            if (Logger.IsDebugEnabled())
                Logger.Debug("GruppoPDCBiz: reading gruppoPianoDeiConti for azienda {0}", azienda);

            int gruppoPianoDeiConti = ReadGruppoPianoDeiContiForAzienda(azienda);

            if (Logger.IsDebugEnabled())
                Logger.Debug("GruppoPDCBiz: gruppoPianoDeiConti read for azienda {0}", azienda);

            var key = new GruppoPdcCG.GruppoPdcCGKey();
            key.Gruppo = gruppoPianoDeiConti;
            return base.Read(key);
        }

        public IGruppoPDCContract ReadGruppoPDCForAziendaCorrente()
        {
            if (Logger.IsDebugEnabled())
                Logger.Debug("GruppoPDCBiz: reading gruppoPianoDeiConti for aziendaCorrente");

            ISession session = FrameworkServices.Session;
            // The session company code must convert to int, or Convert.ToInt32 throws before any
            // query runs.
            int azienda = Convert.ToInt32(session.UserConfiguration.CompanyCode);
            int gruppoPianoDeiConti = ReadGruppoPianoDeiContiForAzienda(azienda);

            if (Logger.IsDebugEnabled())
                Logger.Debug("GruppoPDCBiz: gruppoPianoDeiConti read for aziendaCorrente");

            var key = new GruppoPdcCG.GruppoPdcCGKey();
            key.Gruppo = gruppoPianoDeiConti;
            return base.Read(key);
        }

        /// <summary>
        /// Returns the group number of the first row only; the query has no ORDER BY, so with
        /// several matching rows the row chosen is left to the database.
        /// </summary>
        private static int ReadGruppoPianoDeiContiForAzienda(int azienda)
        {
            const string query = @"
SELECT [CG10_DESPDC].[CG10_GRUPPO]
FROM [CG10_DESPDC]
INNER JOIN [CG25_ANADITTAGEST]
    ON [CG10_DESPDC].[CG10_GRUPPO] = [CG25_ANADITTAGEST].[CG25_GRUPPO_CG10]
WHERE [CG25_ANADITTAGEST].[CG25_DITTA_CG18] = @idAzienda;
";

            ISession session = FrameworkServices.Session;
            // The wrapper and command are disposed by the using blocks, including when
            // ExecuteReader or GetDecimal throws.
            using (var wrapped = session.ConnectionProvider.Wrap())
            {
                DbConnection sqlConnection = wrapped.Connection;
                using (var sqlCmd = sqlConnection.CreateCommand())
                {
                    sqlCmd.CommandText = query;

                    var parameter = sqlCmd.CreateParameter();
                    parameter.ParameterName = "idAzienda";
                    parameter.Value = azienda;
                    sqlCmd.Parameters.Add(parameter);

                    using (IDataReader iReader = sqlCmd.ExecuteReader())
                    {
                        decimal precToTumIva;
                        // No matching row yields 0 with a warning rather than an exception, so
                        // callers go on to read group key 0.
                        if (iReader.Read())
                        {
                            precToTumIva = iReader.GetDecimal(0);
                            if (Logger.IsDebugEnabled())
                                Logger.Debug("GruppoPianoDeiConti '{0}', Azienda '{1}'", precToTumIva, azienda);
                        }
                        else
                        {
                            //quando non ci sono gruppi piano dei conti
                            precToTumIva = 0;
                            if (Logger.IsWarnEnabled())
                                Logger.Warn("GruppoPianoDeiConti NON TROVATO per l'azienda '{0}': assegnato il valore NON VALIDO '{1}'", azienda, precToTumIva);
                        }

                        // Convert.ToInt32 rounds a decimal to the nearest integer and throws
                        // OverflowException outside the int range.
                        return Convert.ToInt32(precToTumIva);
                    }
                }
            }
        }

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public GruppoPdcCGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "GruppoPdcCGBiz";
        }
    }
}
