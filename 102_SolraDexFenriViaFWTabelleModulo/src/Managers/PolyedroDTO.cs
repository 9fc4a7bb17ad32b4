/*
 * Holds the data contracts and result types for the Polyedro endpoints. The three DTOs are plain
 * DataContract property bags with an empty namespace: the integration's base configuration, and
 * the company identifiers to join or unjoin. PublishBaseConfigurationResult derives its HTTP
 * status from whether it holds a configuration DTO. PolyedroOperationResult derives its status
 * from whether the session messages handed to it are empty. PolyedroCompaniesOperationResult adds
 * a page of portal companies on top of that message-driven status.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.FenriVia.FW_TabelleModulo.Managers
{
    [DataContract(Namespace="")]
    public class PolyedroConfigurationDTO
    {
        #region properties
        [DataMember]
        public string BaseUrl { get; set; }

        [DataMember]
        public int Port { get; set; }

        [DataMember]
        public string DispatcherAddress { get; set; }

        [DataMember]
        public string Server { get; set; }

        [DataMember]
        public string Database { get; set; }

        [DataMember]
        public string Username { get; set; }

        /// <summary>
        /// Outbound mapping in PolyedroWSFWManager always sets this to empty. On publish, an empty
        /// value keeps the stored password.
        /// </summary>
        [DataMember]
        public string Password { get; set; }
        
        [DataMember]
        public string Grouping { get; set; }

        [DataMember]
        public string MenuEntry { get; set; }

        [DataMember]
        public int ProcedureId { get; set; }
        #endregion

        public PolyedroConfigurationDTO()
        {
            // ctor
        }
    }

    [DataContract(Namespace = "")]
    public class JoinConfigurationDTO
    {
        #region properties

        [DataMember]
        public int AlyanteCompanyID { get; set; }

        [DataMember]
        public int PolyedroCompanyID { get; set; }
        #endregion

        public JoinConfigurationDTO()
        {
            // ctor
        }
    }


    [DataContract(Namespace = "")]
    public class UnjoinConfigurationDTO
    {
        #region properties

        [DataMember]
        public int AlyanteCompanyID { get; set; }
        #endregion

        public UnjoinConfigurationDTO()
        {
            // ctor
        }
    }
    #region custom output
    /// <summary>
    /// The DTO is null when publishing reported failure or when no configuration has been published
    /// yet.
    /// </summary>
    public class PublishBaseConfigurationResult : BaseResult
    {
        public PolyedroConfigurationDTO DTO { get; set; }

        public PublishBaseConfigurationResult(PolyedroConfigurationDTO dto)
        {
            DTO = dto;
        }

        [DataMember]
        public override System.Net.HttpStatusCode StatusCode 
        {
            get 
            {
                // A null DTO maps to NotFound and a present one maps to OK. Example:
                // GetBaseConfiguration before any publish returns 404.
                if(this.DTO != null)
                {
                    return System.Net.HttpStatusCode.OK;
                }
                else
                {
                    return System.Net.HttpStatusCode.NotFound;
                }
            }
        }

        [DataMember]
        public override string ContentType 
        {
            get 
            {
                if(this.DTO != null)
                {
                    throw new InvalidOperationException("should never be called when DTO != null");
                }

                return base.ContentType;
            }
        }
    }
    #endregion

    #region message operations
    public class PolyedroOperationResult : BaseMessageResult
    {
        public PolyedroOperationResult(IEnumerable<AlyCE.Common.Messages.BaseMessage> messages)
            : base(messages)
        {
        }

        public override System.Net.HttpStatusCode StatusCode
        {
            get 
            {
                // A single message of any kind, warnings included, is enough to make the status
                // BadRequest.
                bool noMessages = !this.Messages.Any();

                // Only an empty message list gives OK. Example: the Warning that PublishProcedure
                // adds when the service returns false yields 400.
                if (noMessages == false) { return System.Net.HttpStatusCode.BadRequest; }

                return System.Net.HttpStatusCode.OK;
            }
        }
        
        public override string ContentType
        {
            get 
            {
                // The JSON content type is used only on success, and error responses keep the base
                // class's content type.
                if(this.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    return "application/json; charset=utf-8";
                }

                return base.ContentType;
            }
        }
    }

    public class PolyedroCompaniesOperationResult : PolyedroOperationResult
    {
        /// <summary>
        /// This is set once by the constructor. The status still depends only on the messages, so a
        /// company page that comes with any message is reported as BadRequest.
        /// </summary>
        public PolyedroCompanyResult PolyedroCompanyResult { get; private set; }

        public PolyedroCompaniesOperationResult(PolyedroCompanyResult polyedroCompanyResult, System.Collections.Generic.IEnumerable<AlyCE.Common.Messages.BaseMessage> messages)
            : base(messages)
        {
            this.PolyedroCompanyResult = polyedroCompanyResult;
        }
        
    }
    #endregion
}
