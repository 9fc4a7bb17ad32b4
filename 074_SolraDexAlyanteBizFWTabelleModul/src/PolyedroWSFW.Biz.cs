/*
 * Reads and writes the configuration records of the remote services, one record per service id.
 * ReadBaseConfiguration combines record 1 and record 4 into one PolyedroBaseConfiguration.
 * PublishBaseConfiguration writes a configuration back to records 1 to 6 in a single transaction,
 * creating any that are missing. The DAL adds a raw SQL update that sets the procedure id.
 */
using System;
using System.Diagnostics.CodeAnalysis;

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Shared.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Common.ExceptionManagement;
using SolraDex.AlyCE.Common.Localization;
using RestSharp;
using Newtonsoft.Json;
using SolraDex.Alyante.Security;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class PolyedroWSFWBiz : BaseBiz<PolyedroWSFW, PolyedroWSFW.PolyedroWSFWKey, PolyedroWSFWSet>, IPolyedroWSFWBiz
    {
        #region Costanti

	    public static class Informations
	    {
	        public const string BizName = "PolyedroWSFWBiz";
	    }
        #endregion

        /// <summary>
        /// The true flag makes any direct `new` of this class in source a compile error, so
        /// instances are obtained from BizFactory.CreateBiz, as the client service does.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public PolyedroWSFWBiz()
        {
			PartialConstructor();
        }
        
        /// <summary>
        /// BizName estratto dai metadati
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }

        private void PartialConstructor()
        {
            ((IWithTransactionManagement)this).CheckExternalTransaction = false;
        }

		#region Parametri e metodi aggiuntivi di impostazione
		private PolyedroWSFWBizDal CurrentTypedDal
		{
			get { return (PolyedroWSFWBizDal)this.CurrentDal; }
		}

		public bool UpdatePolyedroProcedureId(int procId)
		{
			return this.CurrentTypedDal.UpdatePolyedroProcedureId(procId);
		}

        /// <summary>
        /// Read the base configuration for the web service
        /// </summary>
        /// <returns></returns>
        public PolyedroBaseConfiguration ReadBaseConfiguration()
        {
            // Both records are required; if either id 1 or id 4 is absent the whole configuration
            // is null.
            PolyedroWSFW wsc = this.Read(new PolyedroWSFW.PolyedroWSFWKey { Idservizio = 1 }); // Ws jboss
            if (wsc == null)
                return null;
            PolyedroWSFW wsca = this.Read(new PolyedroWSFW.PolyedroWSFWKey { Idservizio = 4 }); // Ws authenticate
            if (wsca == null)
                return null;

            PolyedroBaseConfiguration baseCfg = new PolyedroBaseConfiguration();

            string endPointUrl = wsc.Url;

            Uri endPoint;
            if (!string.IsNullOrEmpty(endPointUrl))    
            {        
                if (!Uri.TryCreate(endPointUrl, UriKind.Absolute, out endPoint))
                {
                    endPoint = new UriBuilder { Scheme = "http", Host = endPointUrl }.Uri;
                }
                baseCfg.BaseUrl = string.Format("{0}://{1}", endPoint.Scheme, endPoint.Host);
                baseCfg.Port = endPoint.Port;
            }
            // Apart from the user and password, which come from record 4, every setting comes from
            // record 1.
            baseCfg.DispatcherAddress = wsc.Ipdispatcher;
            baseCfg.Server = wsc.Sqlserver;
            baseCfg.Database = wsc.Sqldatabase;
            
            baseCfg.Username = wsca.Userauth;
            baseCfg.Password = wsca.Pwdauth;
            baseCfg.Grouping = wsc.Raggruppamento;
            baseCfg.MenuEntry = wsc.Vocemenu ;

            // A record without a procedure id yields 0.
            baseCfg.ProcedureId = wsc.Idproceduratp ?? 0;

            return baseCfg;
        }

        public bool PublishBaseConfiguration(PolyedroBaseConfiguration config)
        {
            if (config == null)
                throw new ArgumentNullException("config");

            // If any step returns false, the method returns before Complete, so disposing the
            // scope rolls back the records already published.
            using (System.Transactions.TransactionScope transactionScope = new System.Transactions.TransactionScope(System.Transactions.TransactionScopeOption.Required, SolraDex.AlyCE.Common.Authentication.AbstractConnectionProvider.GetTransactionOptions()))
            {
                bool success = this.InternalPublishBaseConfiguration(config, 1 /* Jboss */, "/wsme/pw", "Sincronizzazione menu applicativo");
                if (!success)
                    return false;
                success = this.InternalPublishBaseConfiguration(config, 2 /* Notification */, "/ws/notifiche", "Sincronizzazione messaggi");
                if (!success)
                    return false;
                success = this.InternalPublishBaseConfiguration(config, 3 /* Apps */, "/wsme/smartapp", "Servizio Widget Apps");
                if (!success)
                    return false;
                success = this.InternalPublishBaseConfiguration(config, 4 /* Authenticate */, "wsme/admin", "Servizio autenticazione");
				if (!success)
					return false;
				success = this.InternalPublishBaseConfiguration(config, 5 /* WorkFlow */, "wsme/wfo", "Workflow");
				if (!success)
					return false;
				success = this.InternalPublishBaseConfiguration(config, 6 /* ReportServer */, "wsme/rs", "Servizio Report Server");
				if (!success)
					return false;
				

                transactionScope.Complete();
                return true;
            }
        }

        /// <summary>
        /// Upserts one service record: it is read by id, or created with the given description if
        /// absent. Shared settings from the configuration then overwrite its fields.
        /// </summary>
        private bool InternalPublishBaseConfiguration(PolyedroBaseConfiguration @params, short serviceId, string relativeUrl, string serviceDescription)
        {
            PolyedroWSFW record = this.Read(new PolyedroWSFW.PolyedroWSFWKey { Idservizio = serviceId });
            if (record == null)
            {
                record = this.CreateEntity();
                record.Idservizio = serviceId;
                record.Descrizione = serviceDescription;
            }
            string baseUrl = @params.BaseUrl;
            // With an empty BaseUrl an existing record keeps its Url, and a new record gets none.
            if (!string.IsNullOrEmpty(baseUrl))
            {
                Uri endpoint = new Uri(baseUrl);
                UriBuilder uriBuilder = new UriBuilder { Scheme = endpoint.Scheme, Host = endpoint.Host, Port = @params.Port, Path = relativeUrl };
                record.Url = uriBuilder.Uri.AbsoluteUri;
            }
            record.Ipdispatcher = @params.DispatcherAddress;
            record.Sqlserver = @params.Server;
            record.Sqldatabase = @params.Database;
            // The same user and password are written to every service, and they are stored exactly
            // as given, so a value read by ReadBaseConfiguration keeps its form.
            record.Userauth = @params.Username;
            record.Pwdauth = @params.Password;
            record.Raggruppamento = @params.Grouping;
            record.Vocemenu = @params.MenuEntry;
            // Every published record is set to active with start mode 1, whatever it held before.
            record.FlgAttivo = 1;
            record.IndModavvio = 1;
            // Predispongo la sigla 
            record.Sigla = "GE";
            
            return this.Publish(record);
        }
        #endregion

    }

    public class PolyedroWSFWBizDal : BaseDal<PolyedroWSFW, PolyedroWSFW.PolyedroWSFWKey, PolyedroWSFWSet>
    {
        /// <summary>
        /// BizName estratto dai metadati
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return PolyedroWSFWBiz.Informations.BizName; }
        }
		#region Metodi aggiuntivi di impostazione

		/// <summary>
		/// The statement has no WHERE clause, so it sets the procedure id on every row of the
		/// table. It returns true when at least one row changed, and false on an empty table.
		/// </summary>
		public bool UpdatePolyedroProcedureId(int procId)
		{
			using (var connectionProvider = SolraDex.AlyCE.Services.FrameworkServices.Session.ConnectionProvider.Wrap())
			{
				var connection = connectionProvider.Connection;
				using (var command = connection.CreateCommand())
				{
					command.CommandText = "UPDATE FW90_TPSERVICES SET FW90_IDPROCEDURATP= @IDPROC";
					var parameter = command.CreateParameter();
					parameter.ParameterName = "IDPROC";
					parameter.Value = procId;
					command.Parameters.Add(parameter);
					int affectedRows = command.ExecuteNonQuery();
					return affectedRows > 0;
				}
			}
		}

		#endregion
	}
}
