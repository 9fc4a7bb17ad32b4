namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Services;
	using SolraDex.Alyante.CO_TabelleModulo;
    using System.Data.Common;

	// lasciare, per mantenere il clone al posto del padre
	public class CodIvaCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.CodIvaCO, SolraDex.Alyante.CO_TabelleModulo.CodIvaCO.CodIvaCOKey, SolraDex.Alyante.CO_TabelleModulo.CodIvaCOSet>
	{
        /// <summary>
        /// Shared with CodIvaCOBiz; both must use the same metadata name.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "CodIvaCOBiz"; }
        }

        /// <summary>
        /// Returns true when at least one VAT totals row for this code has a nonzero taxable
        /// amount, tax, or non-deductible tax.
        /// </summary>
        public bool VerificaSeCodiceIVAHaMovimentatoProgressivi(CodIvaCO codIva) 
        {
            // Step1: controllo INPUT e ritorno NON movimentato
            if (codIva == null) return false;
            // A null entity or empty code counts as "not used", and no query is run.
            if (String.IsNullOrEmpty(codIva.CodiceIva)) return false;

            // Step2: ESECUZIONE IN DB
            // ATTENZIONE - Questo metodo ritorna True se viene trovato ALMENO un record nella tabella con dati validi.
            // Operazione di verifica a livello di DB
            bool isMovimentato = false;

            IConnectionProvider connProvider = SolraDex.AlyCE.Services.FrameworkServices.Session.ConnectionProvider;
            using (IWrappedConnectionProvider wrappedConnection = connProvider.Wrap())
            {
                DbConnection conn = wrappedConnection.Connection;
                using (DbCommand dbCommand = conn.CreateCommand())
                {
                    // ISNULL(...,0) makes null amounts count as zero. Rows with all amounts null
                    // or zero are ignored. NOLOCK reads without shared locks, so uncommitted rows
                    // may be seen.
                    dbCommand.CommandText = @"
SELECT CG59_INDTIPO 
FROM CG59_PROGIVAM WITH(NOLOCK)
WHERE CG59_ALIQIVA_CG28 = @pCodIva 
AND (ISNULL(CG59_IMPONIBILE, 0) <> 0
OR ISNULL(CG59_IMPOSTA, 0) <> 0 
OR ISNULL(CG59_IMPOSTAND, 0) <> 0)
ORDER BY CG59_INDTIPO;
";
                    DbParameter dbParam = dbCommand.CreateParameter();
                    dbParam.ParameterName = "pCodIva";
                    dbParam.Value = codIva.CodiceIva;
                    dbCommand.Parameters.Add(dbParam);
                    // ExecuteScalar returns null when no row matches. A row found yields a
                    // non-null value, even if CG59_INDTIPO itself is null, since that arrives as
                    // DBNull.
                    object retVal = dbCommand.ExecuteScalar();
                    isMovimentato = retVal != null;
                }
            }
            return isMovimentato;
        }
	}
}
