/*
 * Reads client and supplier data for ClienteFornitoreMG beyond the generic BaseDal operations.
 * SearchByAnagrafica goes through the framework search and then Read. The other methods take a
 * connection from the session's connection provider and run hand-written SQL Server queries bound
 * to @ditta, @tipocf and @clifor. ElaboraAnagraficaCigCup counts linked CIG/CUP rows and turns any
 * exception into false. The three GetBancaPreferenziale methods take those three values from the
 * entity and fill a BancaPreferenzialeInfo from the first row returned, falling back to an empty
 * instance when the entity is null or nothing matches.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using System.Data;
    using System.Data.Common;
    using System.Linq;
    using System.Text;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.Alyante.MG_TabelleModulo;
    /// <summary>
    /// Contiene l'implementazione degli accessi ai dati per la tabella ClienteFornitoreMG.
    /// </summary>
    /// <remarks>
    /// Biz / <see cref="Dal"/>  <c>ClienteFornitoreMGBizDal.cs</c> 
    /// </remarks>
    public class ClienteFornitoreMGBizDal : BaseDal<ClienteFornitoreMG, ClienteFornitoreMG.ClienteFornitoreMGKey, ClienteFornitoreMGSet>
    {
        /// <summary>
        /// Restituisce il cliente fornitore corrispondente ad una certa anagrafica (CG16)
        /// </summary>
        /// <param name="codiceDitta">Codice della ditta</param>
        /// <param name="tipoCF">Tipo di anagrafica della ditta (Cliente/Fornitore)</param>
        /// <param name="codiceAnagrafica">Codice dell'anagrafica</param>
        /// <returns>Entità di <see cref="ClienteFornitoreMG">ClienteFornitoreMG</see></returns>
        public ClienteFornitoreMG SearchByAnagrafica(decimal codiceDitta, decimal tipoCF, decimal codiceAnagrafica)
        {
            // Filters on the company code, the registry type and the registry code.
            SimpleSearchRequestInfo testataInfoRequest = new SimpleSearchRequestInfo(ClienteFornitoreMGSet.DataSetName);
            // The company filter uses the key name from ClienteFornitoreMG.Informations, while the
            // other two use column names from the set's metadata.
            testataInfoRequest.AddSearch(ClienteFornitoreMG.Informations.DittaCg18, codiceDitta);
            testataInfoRequest.AddSearch(ClienteFornitoreMGSet.Columns.TipoCf.ColumnName, tipoCF);
            testataInfoRequest.AddSearch(ClienteFornitoreMGSet.Columns.CodiceCg16.ColumnName, codiceAnagrafica);

            // Only the first search hit is used, so if several rows match the three filters the
            // rest are ignored; no hits gives null.
            ClienteFornitoreMG entity = this.Search(testataInfoRequest).Cast<ClienteFornitoreMG>().FirstOrDefault() as ClienteFornitoreMG;

            if (entity != null)
            {
                // The hit is loaded again by its key with Read, so the caller gets the entity as
                // Read builds it rather than the row produced by the search.
                return this.Read(entity.CurrentKey);
            }

            return null;
        }



        /// <summary>
        /// Restituisce true se il Cliente/Fornitore (CG44) ha come preferito
        /// il Cig o Cup 
        /// </summary>
        /// <param name="codiceDitta">Codice della ditta per cui bisogna verificare</param>
        /// <param name="tipoCF">Tipo di porta in entità CG44 --> Cliente (1) o Fornitore (2)</param>
        /// <param name="clifor">Codice del Cliente/Fornitore</param>
        /// <returns>Vero se il Cliente/Fornitore ha come cig preferito </returns>
        public bool ElaboraAnagraficaCigCup(decimal codiceDitta, decimal tipoCF, decimal clifor)
        {
            // Set outside the using block because the scalar is only converted after the wrapped
            // connection has been disposed.
            object token = null;
            try
            {
                // The connection comes from the current session's provider; Wrap hands it out
                // inside a disposable wrapper, and disposing that wrapper ends this method's use
                // of it.
                Authentication.IConnectionProvider connectionProvider = FrameworkServices.Session.ConnectionProvider;
                using(Authentication.IWrappedConnectionProvider connectionWrapper = connectionProvider.Wrap())
                {
                    DbConnection connection = connectionWrapper.Connection;
                    DbCommand command = connection.CreateCommand();

                    // Counts CIG/CUP rows joined to their link rows for this company, type and
                    // client/supplier code, so any linked row at all makes the count positive.
                    command.CommandText = "SELECT COUNT(CO1H_ID) FROM CO1H_CIGCUP WITH (NOLOCK)" +
                    "INNER JOIN CO1I_CFCIGCUP WITH (NOLOCK)" +
                    "ON CO1I_IDCIGCUP_CO1H = CO1H_ID   " +
                    "WHERE CO1I_DITTA_CG18 = @ditta" +
 "   AND CO1I_TIPOCF_CG44 = @tipocf" +
 "   AND CO1I_CLIFOR_CG44 = @clifor";

                    // All three values go in as parameters rather than being concatenated into the
                    // SQL text; each name must match its placeholder in the query.
                    DbParameter parameter = command.CreateParameter();
                    parameter.ParameterName = "@ditta";
                    parameter.Value = codiceDitta;
                    command.Parameters.Add(parameter);

                    parameter = command.CreateParameter();
                    parameter.ParameterName = "@tipocf";
                    parameter.Value = tipoCF;
                    command.Parameters.Add(parameter);

                    parameter = command.CreateParameter();
                    parameter.ParameterName = "@clifor";
                    parameter.Value = clifor;
                    command.Parameters.Add(parameter);

                    // COUNT always yields exactly one row, so ExecuteScalar returns a number even
                    // when nothing is linked.
                    token = command.ExecuteScalar();
                }
                // SQL Server returns COUNT as int, so the boxed value unboxes directly; for
                // example 2 linked rows give true and 0 gives false.
                return (int)token > 0;
            }
            catch(Exception ex)
            {
                // Any failure, from the connection, the query or the conversion, is written to the
                // console and reported as false, so false means either no link or an error.
                Console.WriteLine(ex.Message);
                return false;
            }
        }


        /// <summary>
        /// Restituisce le informazioni della banca  preferenziale per i pagamenti
        /// </summary>
        /// <param name="entity"></param>
        /// <returns>informazioni della banca preferenziale per i pagamenti</returns>
        internal BancaPreferenzialeInfo GetBancaPreferenzialePagamentiInfo(ClienteFornitoreMG entity)
        {
            // A null entity gives an empty info object instead of an exception, the same result as
            // when no preferred account exists.
            if (entity == null)
            {
                return new BancaPreferenzialeInfo();
            }

            Authentication.IConnectionProvider connectionProvider = FrameworkServices.Session.ConnectionProvider;
            using (Authentication.IWrappedConnectionProvider connectionWrapper = connectionProvider.Wrap())
            {
                IDbConnection connection = connectionWrapper.Connection;
                IDbCommand command = connection.CreateCommand();

                // Picks the account flagged as preferred with a non-null IBAN. For IT or SM IBANs,
                // characters 6-10 and 11-15 are the ABI and CAB codes, used both for the text and
                // to join banks and agencies; for example IT60X0542811101000000123456 yields
                // "(05428) bank - (11101) agency". Other IBANs show the foreign bank name, or the
                // IBAN itself when that name is empty.
                command.CommandText = "SELECT TOP 1 MG35_PROGR, \r\n"
                + "(CASE WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') THEN\r\n"
                + "'(' + (SUBSTRING(MG35_IBAN,6,5) + ') ' + ISNULL(CG12_DESCR,''))"
+ " + ' - '"
+ " + '(' + (SUBSTRING(MG35_IBAN,11,5) + ') ' + ISNULL(CG13_DESCR,''))\r\n"
+ "\t ELSE\r\n"
+ "\t(CASE WHEN ISNULL(MG35_NOMEBANCAESTERA,'')<>'' THEN MG35_NOMEBANCAESTERA ELSE MG35_IBAN END)\r\n"
+ "\t END) AS BANCAPAGPREF\r\n"
+ "\tFROM MG35_CLIFORCC WITH (NOLOCK)\r\n"
+ "\tLEFT JOIN CG12_BANCHE WITH (NOLOCK) ON CG12_BANCA = CASE WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') THEN\r\n"
+ "\t SUBSTRING(MG35_IBAN,6,5)"
+ "ELSE NULL\r\n"
+ "\t END " + "\r\n"
+ "\t LEFT JOIN  CG13_AGENZIE WITH (NOLOCK) ON CG13_BANCA_CG12 = CG12_BANCA AND CG13_CODCAB =\r\n"
+ "\t CASE WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') THEN\r\n"
+ "\t SUBSTRING(MG35_IBAN,11,5)"
+ " ELSE NULL END\r\n"
+ "\tWHERE\r\n"
+ "\tMG35_DITTA_CG18 = @ditta\r\n"
+ "\tAND MG35_TIPOCF_CG44 = @tipocf\r\n"
+ "\tAND MG35_CLIFOR_CG44 = @clifor\r\n"
+ "\tAND MG35_FLGPREF = 1\r\n"
+ "\tAND NOT MG35_IBAN IS NULL"
;

                // The three key values come from the entity itself, not from separate arguments.
                IDbDataParameter parameter = command.CreateParameter();
                parameter.ParameterName = "@ditta";
                parameter.Value = entity.DittaCg18;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@tipocf";
                parameter.Value = entity.TipoCf;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@clifor";
                parameter.Value = entity.CliFor;
                command.Parameters.Add(parameter);

                // Only the first row is read; the reader is disposed before the wrapper, inside
                // the same using scope.
                using (IDataReader reader = command.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        BancaPreferenzialeInfo result = new BancaPreferenzialeInfo();

                        // Each column is checked for NULL before it is read, leaving the property
                        // at its default when the value is missing.
                        if (!reader.IsDBNull(reader.GetOrdinal("MG35_PROGR")))
                        {
                            // Read with GetByte, so the progressive number is expected back as a
                            // single-byte value.
                            result.ProgR = reader.GetByte(reader.GetOrdinal("MG35_PROGR"));
                        }

                        if (!reader.IsDBNull(reader.GetOrdinal("BANCAPAGPREF")))
                        {
                            result.Descrizione = reader.GetString(reader.GetOrdinal("BANCAPAGPREF"));
                        }

                        return result;
                    }
                }
            }
            // Reached when the query returns no row, giving the same empty result as a null
            // entity.
            return new BancaPreferenzialeInfo();
        }

        /// <summary>
        /// Restituisce le informazioni della  banca preferenziale per gli incassi
        /// </summary>
        /// <param name="entity"></param>
        /// <returns> informazioni della  banca preferenziale per gli incassi</returns>
        internal BancaPreferenzialeInfo GetBancaPreferenzialeIncassiInfo(ClienteFornitoreMG entity)
        {
            // Same null handling as the payments lookup: an empty info object, never an exception.
            if (entity == null)
            {
                return new BancaPreferenzialeInfo();
            }

            Authentication.IConnectionProvider connectionProvider = FrameworkServices.Session.ConnectionProvider;
            using (Authentication.IWrappedConnectionProvider connectionWrapper = connectionProvider.Wrap())
            {
                IDbConnection connection = connectionWrapper.Connection;
                IDbCommand command = connection.CreateCommand();

                // Uses the collections preference flag and keeps rows with no IBAN. For an empty
                // IBAN the text and the joins use the MG35_CCABI and MG35_CCCAB columns. For IT or
                // SM IBANs the text still uses the IBAN digits, but the joins use those columns
                // only when the registry has no country or an Italian country and MG35_INDTIPOOP
                // is 1; otherwise the IBAN digits are cast to a number, with -1 when they are
                // empty.
                command.CommandText = "SELECT TOP 1 MG35_PROGR,(\r\n"
+ "CASE WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') "
+ "\r\nTHEN '(' + (SUBSTRING(MG35_IBAN,6,5) + ') ' + ISNULL(CG12_DESCR,''))"
+ "+ ' - '"
+ "+ '(' + (SUBSTRING(MG35_IBAN,11,5) + ') ' + ISNULL(CG13_DESCR,''))"
+ "\r\nWHEN ISNULL(MG35_IBAN, '')='' "
+ "\r\nTHEN'(' + RTRIM(CONVERT(CHAR,MG35_CCABI)) + ') ' + RTRIM(ISNULL(CG12_DESCR, ''))"
+ "+ ' - '"
+ "+ '(' + RTRIM(CONVERT(CHAR,MG35_CCCAB)) + ') ' + RTRIM(ISNULL(CG13_DESCR, ''))"
+ "\r\nELSE "
+ "\r\n\t(CASE WHEN ISNULL(MG35_NOMEBANCAESTERA,'')<>'' "
+ "\r\n\tTHEN MG35_NOMEBANCAESTERA ELSE MG35_IBAN END)\r\n"
+ "  END) AS BANCAINCASPREF \r\n"
+ "FROM  MG35_CLIFORCC WITH (NOLOCK)\r\n"
+ " INNER JOIN CG44_CLIFOR WITH (NOLOCK)\r\n"
+ " ON CG44_DITTA_CG18 = MG35_DITTA_CG18 AND CG44_TIPOCF = MG35_TIPOCF_CG44 "
+ " AND CG44_CLIFOR = MG35_CLIFOR_CG44\r\n"
+ " INNER JOIN CG16_ANAGGEN WITH (NOLOCK) ON CG16_CODICE = CG44_CODICE_CG16\r\n"
+ " LEFT JOIN CG07_TABSTATIEST WITH (NOLOCK) ON CG07_CODICE = CG16_CODICE_CG07\r\n"
+ " LEFT JOIN CG12_BANCHE WITH (NOLOCK) ON CG12_BANCA = CASE\r\n"
+ "\t WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') THEN\r\n"
+ "\t\tCASE WHEN (CG16_CODICE_CG07 IS NULL OR (CG16_CODICE_CG07 IS NOT NULL AND CG07_CODISO ='IT')) "
+ "AND ISNULL(MG35_INDTIPOOP,0)=1 "
+ "THEN MG35_CCABI \r\n"
+ "\t\tELSE\r\n"
+ "\t\t(CASE WHEN ISNULL(SUBSTRING(MG35_IBAN,6,5),'')='' THEN -1 "
+ "ELSE CAST(SUBSTRING(MG35_IBAN,6,5) AS DECIMAL(5,0)) END)"
+ "\r\n\t\tEND\r\n"
+ "\t WHEN ISNULL(MG35_IBAN, '')='' THEN MG35_CCABI "
+ "ELSE NULL  \r\n"
+ "\t END "
+ "LEFT JOIN  CG13_AGENZIE WITH (NOLOCK) ON CG13_BANCA_CG12 = CG12_BANCA "
+ "AND CG13_CODCAB =  \r\n"
+ "\t\tCASE WHEN (UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='IT' OR UPPER(SUBSTRING(ISNULL(MG35_IBAN, ''),1,2))='SM') THEN\r\n"
+ "\t\t\tCASE WHEN (CG16_CODICE_CG07 IS NULL OR (CG16_CODICE_CG07 IS NOT NULL AND CG07_CODISO ='IT')) "
+ "AND ISNULL(MG35_INDTIPOOP,0)=1 "
+ "THEN MG35_CCCAB \r\n"
+ "\t\t\tELSE\r\n"
+ "\t\t\t\t(CASE WHEN ISNULL(SUBSTRING(MG35_IBAN,11,5),'')='' THEN -1 "
+ "\r\n\t\t\t\tELSE CAST(SUBSTRING(MG35_IBAN,11,5) AS DECIMAL(5,0)) END\r\n"
+ "\t\t\t) END\r\n"
+ "\t WHEN ISNULL(MG35_IBAN, '')='' THEN MG35_CCCAB "
+ "\r\n\t ELSE NULL \r\n" 
+ "\t END\r\n"
+ "\tWHERE MG35_DITTA_CG18 = @ditta\r\n"
+ "\tAND MG35_TIPOCF_CG44 = @tipocf\r\n"
 + "\t AND MG35_CLIFOR_CG44 = @clifor\r\n"
+ "\tAND MG35_FLGPREF_INCASSI = 1";


                // Parameters are bound the same way as in the payments query, so both lookups read
                // the same client or supplier.
                IDbDataParameter parameter = command.CreateParameter();
                parameter.ParameterName = "@ditta";
                parameter.Value = entity.DittaCg18;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@tipocf";
                parameter.Value = entity.TipoCf;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@clifor";
                parameter.Value = entity.CliFor;
                command.Parameters.Add(parameter);

                using (IDataReader reader = command.ExecuteReader())
                {
                    // As in the payments method, only the first returned row is turned into the
                    // result.
                    if (reader.Read())
                    {
                        BancaPreferenzialeInfo result = new BancaPreferenzialeInfo();

                        if (!reader.IsDBNull(reader.GetOrdinal("MG35_PROGR")))
                        {
                            result.ProgR = reader.GetByte(reader.GetOrdinal("MG35_PROGR"));
                        }

                        // The text column here is aliased BANCAINCASPREF, so the name read must
                        // match the alias in the query.
                        if (!reader.IsDBNull(reader.GetOrdinal("BANCAINCASPREF")))
                        {
                            result.Descrizione = reader.GetString(reader.GetOrdinal("BANCAINCASPREF"));
                        }

                        return result;
                    }
                }
            }
            // No preferred collection account yields an empty info object.
            return new BancaPreferenzialeInfo();
        }



        /// <summary>
        /// Restituisce le informazioni della  banca preferenziale dell'azienda
        /// </summary>
        /// <param name="entity"></param>
        /// <returns> informazioni della  banca preferenziale dell'azienda</returns>
        internal BancaPreferenzialeInfo GetBancaPreferenzialeAziendaInfo(ClienteFornitoreMG entity)
        {
            // A null entity returns an empty result before any connection is opened.
            if (entity == null)
            {
                return new BancaPreferenzialeInfo();
            }

            Authentication.IConnectionProvider connectionProvider = FrameworkServices.Session.ConnectionProvider;
            using (Authentication.IWrappedConnectionProvider connectionWrapper = connectionProvider.Wrap())
            {
                IDbConnection connection = connectionWrapper.Connection;
                IDbCommand command = connection.CreateCommand();

                // Reads the company's own preferred bank linked to this client or supplier, not an
                // account of the client or supplier. With no bank code the EF08 description is
                // shown; otherwise "(bank) description", plus " - (CAB) description" when a CAB is
                // set. For example bank 5428 with no CAB gives "(5428) " followed by the bank's
                // description.
                command.CommandText = "SELECT TOP 1 MG2H_PROGR_EF08 ,\r\n"
 + "CASE WHEN EF08_BANCA_CG12 IS NULL THEN EF08_DESCR \r\n"
 + "ELSE\r\n"
 + "\t(CASE WHEN EF08_CABCONTO_CG13 IS NULL THEN '(' + (RTRIM(CAST(EF08_BANCA_CG12 AS CHAR)) + ') ' + ISNULL(CG12_DESCR,''))\r\n"
 + "    ELSE '(' + (RTRIM(CAST(EF08_BANCA_CG12 AS CHAR)) + ') ' + ISNULL(CG12_DESCR, ''))+ ' - '+ '(' + (RTRIM(CAST(EF08_CABCONTO_CG13 AS CHAR)) + ') ' + ISNULL(CG13_DESCR,''))END) \r\n" +
                "END AS BANCAAZPREF FROM MG2H_CLIFORBANCHEAZ WITH (NOLOCK)\r\n" +
                "INNER JOIN EF08_BANCHE WITH (NOLOCK) ON EF08_DITTA_CG18 = MG2H_DITTA_CG18 AND EF08_PROGR = MG2H_PROGR_EF08\r\n"
 + "LEFT JOIN CG12_BANCHE WITH (NOLOCK) ON CG12_BANCA = EF08_BANCA_CG12\r\n" +
                "LEFT JOIN CG13_AGENZIE WITH (NOLOCK) ON CG13_BANCA_CG12 = CG12_BANCA AND CG13_CODCAB = EF08_CABCONTO_CG13\r\n" +
                "WHERE MG2H_DITTA_CG18 = @ditta\r\n" +
                "AND MG2H_TIPOCF_CG44 = @tipocf\r\n" +
                "AND MG2H_CLIFOR_CG44 = @clifor\r\n" +
                "AND MG2H_FLGPREF = 1";


                IDbDataParameter parameter = command.CreateParameter();
                parameter.ParameterName = "@ditta";
                parameter.Value = entity.DittaCg18;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@tipocf";
                parameter.Value = entity.TipoCf;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@clifor";
                parameter.Value = entity.CliFor;
                command.Parameters.Add(parameter);

                using (IDataReader reader = command.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        BancaPreferenzialeInfo result = new BancaPreferenzialeInfo();

                        // The progressive number here is the EF08 one stored on the link row, read
                        // as a byte like the other two lookups.
                        if (!reader.IsDBNull(reader.GetOrdinal("MG2H_PROGR_EF08")))
                        {
                            result.ProgR = reader.GetByte(reader.GetOrdinal("MG2H_PROGR_EF08"));
                        }

                        if (!reader.IsDBNull(reader.GetOrdinal("BANCAAZPREF")))
                        {
                            result.Descrizione = reader.GetString(reader.GetOrdinal("BANCAAZPREF"));
                        }

                        return result;
                    }
                }
            }
            // Falls back to an empty info object when the company has no preferred bank for this
            // client or supplier.
            return new BancaPreferenzialeInfo();
        }

        /// <summary>
        /// Ties this data access class to the metadata of ClienteFornitoreMGBiz, following the same
        /// pattern as the other data access classes.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "ClienteFornitoreMGBiz"; }
        }
    }
}
