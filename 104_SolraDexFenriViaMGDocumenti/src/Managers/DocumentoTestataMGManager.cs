/*
 * Approves or declines a document header identified by its registration number within the current
 * company. If the first attempt fails and the request carries a "force" parameter, it retries once
 * with the listed warning codes forced. The outcome becomes an HTTP result: OK with plain "True",
 * or BadRequest carrying the session's error messages. The manager also maps between entity and
 * DTO, keeping the entity's NumReg unchanged. Each mapped DTO gets three extension strings, each
 * read with its own raw SQL query over the session connection.
 */
using System;
using System.Net;
using System.Text;
using System.Data;
using System.Linq;
using System.Collections.Generic;

using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.Services;

using SolraDex.Alyante.MG_Documenti;
using SolraDex.FenriVia.MG_Documenti.DTO;


namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    /// <summary>
    /// Carries the document's NumReg as Id, plus the additional request parameters in which
    /// ApproveOrDecline looks for a "force" entry.
    /// </summary>
    public class ApproveOrDeclineParams : BaseIdParams
    {
        #region Constructors

        public ApproveOrDeclineParams(string id, IDictionary<string, string> additionalParams)
            : base(id, additionalParams)
        {
        }

        #endregion
    }


    /// <summary>
    /// The message constructor sets Result to false and the parameterless one sets it to true.
    /// StatusCode depends only on whether Messages has any entry, so an empty error collection
    /// gives OK with content "False".
    /// </summary>
    public class ApproveOrDeclineResult : BaseMessageResult
    {
        #region Constructors

        public ApproveOrDeclineResult(IEnumerable<BaseMessage> messages)
            : base(messages)
        {
            Result = false;
        }

        public ApproveOrDeclineResult()
        {
            Result = true;
        }
        #endregion

        #region Public Properties

        public bool Result { get; private set; }

        /// <summary>
        /// Any message, whatever its kind, turns the response into BadRequest.
        /// </summary>
        public override HttpStatusCode StatusCode
        {
            get
            {
                if (Messages.Any())
                {
                    return HttpStatusCode.BadRequest;
                }
                return HttpStatusCode.OK;
            }
        }

        public override string ContentType
        {
            get
            {
                if (StatusCode == HttpStatusCode.OK)
                {
                    return "text/plain";
                }
                return base.ContentType;
            }
        }

        /// <summary>
        /// On OK the body is Boolean.TrueString or FalseString, i.e. "True" or "False", sent as
        /// text/plain; otherwise the base content and type are used.
        /// </summary>
        public override string Content
        {
            get
            {
                if (StatusCode == HttpStatusCode.OK)
                {
                    return Result ? Boolean.TrueString : Boolean.FalseString;
                }
                return base.Content;
            }
        }

        #endregion
    }

    public class DocumentoTestataMGManager : BaseManager<DocumentoTestataMGDTO>
    {
        #region Public Methods

        /// <summary>
        /// Approve and Decline differ only in the flag, which picks docBiz.Approve or
        /// docBiz.Decline in both the first attempt and the forced retry.
        /// </summary>
        public ApproveOrDeclineResult Approve(ApproveOrDeclineParams @params)
        {
            return ApproveOrDecline(@params, isApproving: true);
        }

        public ApproveOrDeclineResult Decline(ApproveOrDeclineParams @params)
        {
            return ApproveOrDecline(@params, isApproving: false);
        }

        /// <summary>
        /// Reads the entity and runs the operation. On failure it optionally retries with forced
        /// warnings. It then returns the session errors as a BadRequest result, or throws when the
        /// operation failed without any recorded error.
        /// </summary>
        private ApproveOrDeclineResult ApproveOrDecline(ApproveOrDeclineParams @params, bool isApproving)
        {
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }

            try
            {
                string id = @params.Id;
                var additionalParams = @params.AdditionalParams;

                // The biz is created for the EditBiz context and cast directly, so a biz of
                // another type throws InvalidCastException, which the outer catch logs and
                // rethrows.
                IBiz biz = CreateBiz(RequestContext.EditBiz);

                var docBiz = (IDocumentoTestataMGBiz)biz;
                // The key pairs the current company with the caller's id. An unknown id reaches
                // the not-found branch below.
                var masterDocKey = new DocumentoTestataMG.DocumentoTestataMGKey()
                {
                    Ditta = IdAziendaCorrente,
                    NumReg = id,
                };
                var entity = docBiz.Read(masterDocKey);
                if (entity == null)
                {
                    string error = String.Format("Documento con chiave '{0}' non trovato", masterDocKey);
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("DocumentoTestataMGManager.ApproveOrDecline => {0}", error);
                    }
                    // NotFoundException also passes through the outer catch, so it is logged at
                    // error level as well as at warn level before being rethrown.
                    throw new NotFoundException(error);
                }

                bool operationResult;
                if (isApproving)
                {
                    operationResult = docBiz.Approve(entity);
                }
                else
                {
                    operationResult = docBiz.Decline(entity);
                }

                // Success needs both a true return and no errors left in the session. A true
                // return with session errors still falls through to the force and error handling.
                if (operationResult && !Session.ContainsErrors)
                {
                    return new ApproveOrDeclineResult();
                }

                string forceIdsAsString;
                // The "force" value is handed unchanged to AddWarningCodes. Without that key, a
                // failed first attempt goes straight to the error checks below.
                if (additionalParams.TryGetValue("force", out forceIdsAsString))
                {
                    if (Logger.IsInfoEnabled())
                    {
                        Logger.Info("DocumentoTestataMGManager.ApproveOrDecline => 'Force' specified: retry ignoring warnings...");
                    }
                    // The forcer works on the session's message bag and is disposed when the retry
                    // ends, whether it succeeds or not.
                    using (var forcer = new ForceOperationService(Session.MessageBag))
                    {
                        forcer.AddWarningCodes(forceIdsAsString);
                        if (isApproving)
                        {
                            operationResult = forcer.Apply(() => docBiz.Approve(entity));
                        }
                        else
                        {
                            operationResult = forcer.Apply(() => docBiz.Decline(entity));
                        }

                        if (operationResult && !Session.ContainsErrors)
                        {
                            return new ApproveOrDeclineResult();
                        }
                    }
                }
                // Reached after a failed first attempt without "force", or after a failed forced
                // retry. Errors are taken out of the bag and returned as a BadRequest result
                // instead of being thrown.
                if (Session.ContainsErrors)
                {
                    var errors = Session.MessageBag.TakeErrors();
                    return new ApproveOrDeclineResult(errors);
                }
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("DocumentoTestataMGManager.ApproveOrDecline => " +
                        "Session doesn't contain errors, but operation failed...");
                }
                // Only a failed operation with an empty error list ends up here.
                throw new InternalServerErrorException("Operation failed");
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("BaseManager.ApproveOrDecline => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }
                // The bare throw rethrows the same exception with its original stack, after
                // logging its message and the exception itself.
                throw;
            }
        }

        /// <summary>
        /// Returns true only for the list-grid, grid-configuration, edit-biz and read-biz contexts,
        /// and false for every other context.
        /// </summary>
        public override bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            switch (context)
            {
                case RequestContext.ListGrid:
                case RequestContext.ListGridConfigurationGrid:
                case RequestContext.EditBiz:
                case RequestContext.ReadBiz:
                    return true;
                default:
                    return false;
            }
        }

        public override string ResourceName
        {
            get { return "Documento"; }
        }

        /// <summary>
        /// Maps the DTO onto the existing entity but puts the original NumReg back afterwards. For
        /// example, an entity with NumReg "A" and a DTO with "B" still returns NumReg "A", so a DTO
        /// cannot change the document key.
        /// </summary>
        protected override BaseEntity MapEntityImplementation(DocumentoTestataMGDTO dto, BaseEntity existingEntity)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            if (existingEntity == null)
            {
                throw new ArgumentNullException("existingEntity");
            }

            // The cast throws if the existing entity is not a DocumentoTestataMG.
            var entity = (DocumentoTestataMG)existingEntity;

            // Salvataggio delle chiavi originali
            string numreg = entity.NumReg;

            BaseEntity retEntity = base.MapEntityImplementation(dto, existingEntity);

            // Ripristino del valore delle chiavi originali
            retEntity.SetPropertyValue("NumReg", numreg);
            // Valore non modificato

            return retEntity;
        }

        /// <summary>
        /// After base mapping it adds three ExtensionData entries in this order: LastModifierUser,
        /// NextApprovator, OriginalDocumentUser. Each comes from its own database query, so mapping
        /// one DTO costs three extra queries.
        /// </summary>
        protected override DocumentoTestataMGDTO MapDTOImplementation(BaseEntity entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            DocumentoTestataMGDTO dto = base.MapDTOImplementation(entity);

            if (Logger.IsTraceEnabled())
                Logger.Trace("Terminato mapping su entità, inizio recupero extension info");

            #region ExtensionGetUser
            string LastModifierUser = GetLastModifierUser(entity);
            dto.ExtensionData.Add(new KeyValuePair<string, object>("LastModifierUser", LastModifierUser));
            if (Logger.IsDebugEnabled())
                Logger.Debug("ExtensionInfo LastModifierUser => '{0}'", LastModifierUser);
            #endregion

            #region ExtensionGetNextApprovator
            string NextApprovator = GetNextApprovator(entity);
            dto.ExtensionData.Add(new KeyValuePair<string, object>("NextApprovator", NextApprovator));
            if (Logger.IsDebugEnabled())
                Logger.Debug("ExtensionInfo NextApprovator => '{0}'", NextApprovator);
            #endregion

            #region ExtensionGetOriginalDocumentUser
            string OriginalDocumentUser = GetOriginalDocumentUser(entity);
            dto.ExtensionData.Add(new KeyValuePair<string, object>("OriginalDocumentUser", OriginalDocumentUser));
            if (Logger.IsDebugEnabled())
                Logger.Debug("ExtensionInfo OriginalDocumentUser => '{0}'", OriginalDocumentUser);
            #endregion

            return dto;
        }

        /// <summary>
        /// Joins the document's current-state record to its state history and to FW07_APPUSER. It
        /// returns the FW07_USERNAME of the history row with the latest CO4I_DATAGG, or an empty
        /// string when the document has no history row.
        /// </summary>
        private static string GetLastModifierUser(IGetPropertyValue entity)
        {
            var session = FrameworkServices.Session;

            var provider = session.ConnectionProvider;
            using (var connectionProvider = provider.Wrap())
            {
                var connection = connectionProvider.Connection;
                // process

                IDbCommand cmd = connection.CreateCommand();
                cmd.CommandText = @"select top 1 FW07_USERNAME from DO11_DOCTESTATA
inner join CO4H_STATIATTUALI on CO4H_GUID = DO11_GUID
inner join CO4I_STATISTORICO on CO4H_GUID = CO4I_GUID
inner join FW07_APPUSER on FW07_ID = CO4I_ID_FW07
where DO11_NUMREG_CO99= @numreg and DO11_DITTA_CG18 = @ditta
order by CO4I_DATAGG desc";
                
                // Both parameters come from the entity's Ditta and NumReg properties, matching the
                // DO11_DITTA_CG18 and DO11_NUMREG_CO99 filters.
                IDataParameter paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@ditta";
                paramDitta.Value = entity.GetPropertyValue("Ditta");
                cmd.Parameters.Add(paramDitta);

                IDataParameter paramNUmReg = cmd.CreateParameter();
                paramNUmReg.ParameterName = "@numreg";
                paramNUmReg.Value = entity.GetPropertyValue("NumReg");
                cmd.Parameters.Add(paramNUmReg);

                using (IDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        return reader.GetString(0);
                    }
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// Looks two branches ahead of the current state. Branch A leaves the current state, and
        /// branch B leaves A's target without pointing back to A's source. Both states must have
        /// CO4C_INDTIPOSTATO 1, and B's source state must have no CO4U_REGOLEAUTOSTATI rule. The
        /// distinct group descriptions enabled on B are collected and uppercased, then the distinct
        /// user descriptions are appended unchanged.
        /// </summary>
        private static string GetNextApprovator(IGetPropertyValue entity)
        {
            var session = FrameworkServices.Session;

            var provider = session.ConnectionProvider;
            using (var connectionProvider = provider.Wrap())
            {
                var connection = connectionProvider.Connection;
                // process

                IDbCommand cmd = connection.CreateCommand();
                // Every entry is prefixed with ", ". The final substring from position 2 drops
                // only the first character, so ", G1, U1" becomes " G1, U1". When nothing matches,
                // an empty string is selected.
                cmd.CommandText = @"declare @obbera as varchar(200)

set @obbera = ''

SELECT  @obbera = @obbera + ', ' + 
	convert(varchar(100), FW06_DESCR)
from (select distinct FW06_DESCR 
from DO11_DOCTESTATA
INNER JOIN CO4H_STATIATTUALI ON CO4H_GUID=DO11_GUID Inner join CO4J_RAMIFLUSSO AS A on CO4H_IDFLUSSO_CO4B=A.CO4J_IDFLUSSO_CO4B
	AND CO4H_IDSTATO_CO4C=A.CO4J_IDSTATODA_CO4C
INNER JOIN CO4J_RAMIFLUSSO AS B  ON A.CO4J_IDFLUSSO_CO4B=B.CO4J_IDFLUSSO_CO4B
	AND A.CO4J_IDSTATOA_CO4C=B.CO4J_IDSTATODA_CO4C
INNER JOIN CO4R_ENBSTATI ON CO4R_IDRAMOFLUSSO_CO4J=B.CO4J_IDRAMOFLUSSO
INNER JOIN FW06_GROUPUSR ON FW06_ID=CO4R_IDGRUPPO_FW06 
INNER JOIN CO4C_STATI CA ON CA.CO4C_IDSTATO = A.CO4J_IDSTATODA_CO4C 
INNER JOIN CO4C_STATI CB ON CB.CO4C_IDSTATO = B.CO4J_IDSTATODA_CO4C
 where DO11_DITTA_CG18= @ditta AND DO11_NUMREG_CO99 = @numreg 
	AND B.CO4J_IDSTATOA_CO4C<>A.CO4J_IDSTATODA_CO4C
	AND CA.CO4C_INDTIPOSTATO = 1
	AND CB.CO4C_INDTIPOSTATO = 1
AND NOT EXISTS (select *
		from CO4U_REGOLEAUTOSTATI
		where CO4U_IDSTATO_CO4C=B.CO4J_IDSTATODA_CO4C)
		) A

if @obbera <> '' 
	set @obbera = Upper(@obbera)

SELECT  @obbera = @obbera + ', ' + 
	convert(varchar(100), FW07_DESCR)
from (select distinct FW07_DESCR
from DO11_DOCTESTATA
INNER JOIN CO4H_STATIATTUALI ON CO4H_GUID=DO11_GUID Inner join CO4J_RAMIFLUSSO AS A on CO4H_IDFLUSSO_CO4B=A.CO4J_IDFLUSSO_CO4B
	AND CO4H_IDSTATO_CO4C=A.CO4J_IDSTATODA_CO4C
INNER JOIN CO4J_RAMIFLUSSO AS B  ON A.CO4J_IDFLUSSO_CO4B=B.CO4J_IDFLUSSO_CO4B
	AND A.CO4J_IDSTATOA_CO4C=B.CO4J_IDSTATODA_CO4C
INNER JOIN CO4R_ENBSTATI ON CO4R_IDRAMOFLUSSO_CO4J=B.CO4J_IDRAMOFLUSSO
INNER JOIN FW07_APPUSER ON FW07_ID=CO4R_IDUTENTE_FW07 INNER JOIN CO4C_STATI CA ON CA.CO4C_IDSTATO = A.CO4J_IDSTATODA_CO4C 
INNER JOIN CO4C_STATI CB ON CB.CO4C_IDSTATO = B.CO4J_IDSTATODA_CO4C
 where DO11_DITTA_CG18= @ditta AND DO11_NUMREG_CO99 = @numreg 
	AND B.CO4J_IDSTATOA_CO4C<>A.CO4J_IDSTATODA_CO4C
	AND CA.CO4C_INDTIPOSTATO = 1
	AND CB.CO4C_INDTIPOSTATO = 1
AND NOT EXISTS (select *
		from CO4U_REGOLEAUTOSTATI
		where CO4U_IDSTATO_CO4C=B.CO4J_IDSTATODA_CO4C)
		) A

if @obbera = '' 
	select @obbera
else
	SELECT substring(@obbera, 2, len(@obbera) - 1)";

                IDataParameter paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@ditta";
                paramDitta.Value = entity.GetPropertyValue("Ditta");
                cmd.Parameters.Add(paramDitta);

                IDataParameter paramNUmReg = cmd.CreateParameter();
                paramNUmReg.ParameterName = "@numreg";
                paramNUmReg.Value = entity.GetPropertyValue("NumReg");
                cmd.Parameters.Add(paramNUmReg);

                // The script's last statement selects exactly one value, so a single Read gets the
                // result; the empty-string return only applies if no row comes back.
                using (IDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        return reader.GetString(0);
                    }
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// Follows row references from this document: its rows in DO30, their DO33 links, the
        /// referenced rows, and their headers C. It joins each referenced header to CO99_MASTERDOC
        /// and to the user whose FW07_CODICE and group match the creator fields.
        /// </summary>
        private static string GetOriginalDocumentUser(IGetPropertyValue entity)
        {
            var session = FrameworkServices.Session;

            var provider = session.ConnectionProvider;
            using (var connectionProvider = provider.Wrap())
            {
                var connection = connectionProvider.Connection;
                // process

                IDbCommand cmd = connection.CreateCommand();
                // Each distinct referenced document adds ", Doc n <number> del <dd/mm/yyyy> emesso
                // da <user>", using style 103 for the date. Substring from position 3 removes the
                // leading ", ", so one match yields "Doc n 5 del dd/mm/yyyy emesso da U1".
                cmd.CommandText = @"declare @obbera as varchar(200)    
set @obbera = ''    
SELECT  @obbera = @obbera + ', Doc n ' + 
convert(varchar(8), DO11_NUMDOC) + ' del ' + 
convert(char(10), do11_datadoc,103 ) + ' emesso da ' + 
FW07_DESCR  
FROM (
SELECT DISTINCT   c.DO11_NUMDOC, c.do11_datadoc, FW07_DESCR
FROM DO11_DOCTESTATA AS A    
INNER JOIN DO30_DOCCORPO AS B 
       ON B.DO30_NUMREG_CO99=A.DO11_NUMREG_CO99    
       AND B.DO30_DITTA_CG18=A.DO11_DITTA_CG18    
INNER JOIN DO33_DOCCORPORIF 
       ON DO33_NUMREG_CO99=B.DO30_NUMREG_CO99    
       AND DO33_PROGRIGA=DO30_PROGRIGA    
       AND DO33_DITTA_CG18=B.DO30_DITTA_CG18    
INNER JOIN DO30_DOCCORPO AS D 
       ON D.DO30_NUMREG_CO99=DO33_NUMREGRIF_CO99    
       AND D.DO30_PROGRIGA=DO33_PROGRIGARIF_DO30    
       AND D.DO30_DITTA_CG18=DO33_DITTA_CG18    
INNER JOIN DO11_DOCTESTATA AS C 
       ON C.DO11_NUMREG_CO99=D.DO30_NUMREG_CO99    
       AND C.DO11_DITTA_CG18=D.DO30_DITTA_CG18    
inner join CO99_MASTERDOC 
       on CO99_NUMREG=c.DO11_NUMREG_CO99   
	   inner join fw07_appuser on fw07_codice = CO99_UTENTECRE and fw07_codice_fw06 = co99_gruppocre
WHERE A.DO11_DITTA_CG18= @ditta 
AND a.DO11_NUMREG_CO99=@numreg 
) A

if @obbera = ''
       select @obbera     
else     
       SELECT substring(@obbera, 3, len(@obbera) - 2) 
";

                IDataParameter paramDitta = cmd.CreateParameter();
                paramDitta.ParameterName = "@ditta";
                paramDitta.Value = entity.GetPropertyValue("Ditta");
                cmd.Parameters.Add(paramDitta);

                IDataParameter paramNUmReg = cmd.CreateParameter();
                paramNUmReg.ParameterName = "@numreg";
                paramNUmReg.Value = entity.GetPropertyValue("NumReg");
                cmd.Parameters.Add(paramNUmReg);

                using (IDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        return reader.GetString(0);
                    }
                }
            }
            return string.Empty;
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Returns the same constant that code elsewhere in the assembly can read as
        /// ManagerRootEntityName.
        /// </summary>
        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }

        #endregion

        #region Manager RootEntityName

        internal const string ManagerRootEntityName = "DocumentoTestataMG";

        #endregion
    }
}
