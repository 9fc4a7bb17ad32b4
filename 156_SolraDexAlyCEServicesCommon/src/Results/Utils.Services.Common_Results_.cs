/*
 * Result objects whose data-contract properties describe an HTTP reply: a status code, a content
 * type and, for message results, a text or JSON body. BaseResult fixes that contract, and
 * BaseMessageResult turns a list of messages into text. BaseWarningResult picks 409, 400 or a
 * per-operation success code from those messages, and BaseDTOResult reports 404 or 200 depending
 * on whether a DTO is present. The concrete results differ mainly in their success code and in the
 * default they put in place of a missing DTO. All types serialize with an empty XML namespace.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services.Common.DTO;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.Results
{
    [DataContract(Namespace = "")]
    public class NotifyResult : BaseMessageResult
    {
        private readonly HttpStatusCode _statusCode;

        public NotifyResult()
            : base()
        {
            // With no messages, this form reports 200 and an empty Content.
            _statusCode = HttpStatusCode.OK;
        }

        public NotifyResult(HttpStatusCode statusCode, params BaseMessage[] messages)
            : base(messages)
        {
            _statusCode = statusCode;
        }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            get { return _statusCode; }
        }
    }

    [DataContract(Namespace = "")]
    public abstract class BaseMessageResult : BaseResult
    {
        /// <summary>
        /// Never null: a null list passed in becomes an empty array, and the parameterless
        /// constructor passes one too.
        /// </summary>
        [DataMember]
        protected IEnumerable<BaseMessage> Messages { get; private set; }

        protected BaseMessageResult(IEnumerable<BaseMessage> messages)
        {
            Messages = messages ?? new BaseMessage[0];
        }

        protected BaseMessageResult()
            : this(new BaseMessage[0])
        {
        }

        [DataMember]
        public virtual string Content
        {
            get
            {
                // Writes each message Description followed by a line break, so messages 'A' and
                // 'B' give 'A', newline, 'B', newline; no messages give an empty string.
                if (!Messages.Any()) return string.Empty;

                StringBuilder builder = new StringBuilder();

                foreach (var message in Messages)
                {
                    var messageLine = message.Description;
                    builder.AppendLine(messageLine);
                }

                return builder.ToString();
            }
        }
    }

    [DataContract(Namespace = "")]
    public abstract class BaseResult
    {
        [DataMember]
        public abstract HttpStatusCode StatusCode { get; }

        [DataMember]
        public virtual string ContentType
        {
            get { return "text/html"; }
        }
    }

    [DataContract(Namespace = "")]
    public abstract class BaseDTOResult : BaseResult
    {
        protected BaseDTOResult(IDTO dto)
        {
            DTO = dto;
        }

        [DataMember]
        public IDTO DTO { get; set; }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            // Follows the current DTO, which has a public setter: null means 404 Not Found,
            // anything else means 200 OK.
            get { return DTO == null ? HttpStatusCode.NotFound : HttpStatusCode.OK; }
        }

        [DataMember]
        public override string ContentType
        {
            get
            {
                // Reading the content type while a DTO is present throws
                // InvalidOperationException, so it is only valid in the 404 case, where it gives
                // text/html.
                if (DTO != null)
                {
                    throw new InvalidOperationException("should never be called when DTO != null");
                }

                return base.ContentType;
            }
        }
    }

    [DataContract(Namespace = "")]
    public abstract class BaseWarningResult : BaseMessageResult
    {
        /// <summary>
        /// Status each subclass reports when there are no messages: 201 for create, 200 for update
        /// and delete.
        /// </summary>
        [DataMember]
        protected abstract HttpStatusCode SuccessStatusCode { get; }

        protected BaseWarningResult()
            : base()
        {
        }

        protected BaseWarningResult(IEnumerable<BaseMessage> messages) 
            : base(messages)
        {
        }

        [DataMember]
        protected bool Warning
        {
            get
            {
                // True only when there is at least one message and every one is a Warning with
                // TreatAsError set; such warnings mixed with any other message give false.
                var any = Messages.Any();
                if (!any) return false;

                var all = Messages.All(m =>
                {
                    Warning warning = m as Warning;
                    return warning != null && warning.TreatAsError;
                });

                return all;
            }
        }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            get
            {
                // The warning case is tested first: two TreatAsError warnings give 409 Conflict,
                // one such warning plus an error gives 400 Bad Request, and no messages give
                // SuccessStatusCode.
                if (Warning) return HttpStatusCode.Conflict;
                if (Messages.Any()) return HttpStatusCode.BadRequest;

                return SuccessStatusCode;
            }
        }

        [DataMember]
        public override string ContentType
        {
            get
            {
                // Warning replies switch both the content type and the body to JSON; every other
                // case keeps text/html and the plain line-per-message body.
                if (Warning) return "application/json; charset=utf-8";
                return base.ContentType;
            }
        }

        [DataMember]
        public override string Content
        {
            get
            {
                if (Warning)
                {
                    // Each message becomes a Code and Description pair, and the pairs are
                    // serialized as a JSON array with camelCase names by Utils.ToJson.
                    var items = Messages.Select(m => new WarningItem(m.Code, m.Description)).ToArray();
                    return Utils.ToJson(items);
                }

                return base.Content;
            }
        }

        [DataContract(Namespace = "")]
        public class WarningItem
        {
            [DataMember]
            public long Code { get; private set; }

            [DataMember]
            public string Description { get; private set; }

            public WarningItem(long code, string description)
            {
                Code = code;
                Description = description;
            }
        }
    }

    [DataContract(Namespace = "")]
    public class CreateResult : BaseWarningResult 
    {
        public CreateResult()
            : base(new BaseMessage[0])
        {
        }

        public CreateResult(IEnumerable<BaseMessage> messages) 
            : base(messages)
        {
        }

        /// <summary>
        /// A null dto is rejected; a result created with a DTO still reports 201, since its status
        /// comes only from the messages.
        /// </summary>
        public CreateResult(IDTO dto) 
            : this()
        {
            if (dto == null) throw new ArgumentNullException("dto");

            DTO = dto;
        }

        [DataMember]
        public override string ContentType
        {
            get
            {
                if (DTO != null)
                {
                    throw new InvalidOperationException("should never be called when DTO != null");
                }

                return base.ContentType;
            }
        }

        /// <summary>
        /// Separate from BaseDTOResult.DTO, because CreateResult derives from the message-based
        /// hierarchy.
        /// </summary>
        [DataMember]
        public IDTO DTO { get; set; }

        [DataMember]
        protected override HttpStatusCode SuccessStatusCode
        {
            get { return HttpStatusCode.Created; }
        }

        [DataMember]
        public string ResourceId { get; private set; }

        /// <summary>
        /// Each read wraps this same result in a new extension, so result.With.Then.ResourceId("7")
        /// sets ResourceId to "7" and returns the result itself; a null id is stored as an empty
        /// string.
        /// </summary>
        public IResourceExtension<CreateResult> With
        {
            get { return new ResourceExtension(this); }
        }

        private class ResourceExtension : IResourceExtension<CreateResult>
        {
            private readonly CreateResult _result;

            internal ResourceExtension(CreateResult result)
            {
                if (result == null) throw new ArgumentNullException("result");

                _result = result;
            }

            /// <summary>
            /// Returns the same extension; it only lets the chain include Then and changes nothing.
            /// </summary>
            IResourceExtension<CreateResult> IResourceExtension<CreateResult>.Then
            {
                get { return this; }
            }

            CreateResult IResourceExtension<CreateResult>.ResourceId(string resourceId)
            {
                _result.ResourceId = resourceId ?? String.Empty;

                return _result;
            }
        }
    }

    [DataContract(Namespace = "")]
    public class DeleteResult : BaseWarningResult
    {
        public DeleteResult()
            : base(new BaseMessage[0])
        {
        }

        public DeleteResult(IEnumerable<BaseMessage> messages)
            : base(messages)
        {
        }

        [DataMember]
        protected override HttpStatusCode SuccessStatusCode
        {
            get { return HttpStatusCode.OK; }
        }
    }

    [DataContract(Namespace = "")]
    public class GetJobStatusResult : BaseDTOResult 
    {
        public GetJobStatusResult(IJobStatusDTO dto)
            : base(dto)
        {
        }

        [DataMember]
        public IJobStatusDTO JobStatusDTO
        {
            // Casts the stored DTO back to the job-status type given to the constructor.
            get { return (IJobStatusDTO)DTO; }
        }
    }

    [DataContract(Namespace = "")]
    public class GetByIdResult : BaseDTOResult
    {
        public GetByIdResult()
            : this(null)
        {
        }

        public GetByIdResult(IDTO dto)
            : base(dto)
        {
        }

        [DataMember]
        public override string ContentType
        {
            get
            {
                if (DTO != null)
                {
                    throw new InvalidOperationException("should never be called when DTO != null");
                }

                return base.ContentType;
            }
        }
    }

    [DataContract(Namespace = "")]
    public class GetResourcesResult : BaseMessageResult
    {
        public GetResourcesResult(string resourcePath)
        {
            ResourcePath = resourcePath;
        }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            get
            {
                // Messages are checked before the path, so 400 outranks 404; a null or empty
                // ResourcePath with no messages gives 404.
                if (Messages.Any()) return HttpStatusCode.BadRequest;
                if (string.IsNullOrEmpty(ResourcePath)) return HttpStatusCode.NotFound;
                return HttpStatusCode.OK;
            }
        }

        [DataMember]
        public string ResourcePath { get; private set; }
    }

    [DataContract(Namespace = "")]
    public class CreateJobResult : BaseMessageResult
    {
        [DataMember]
        public Guid JobId { get; private set; }

        /// <summary>
        /// This constructor carries no messages, so the result reports 202 Accepted with the given
        /// job id.
        /// </summary>
        public CreateJobResult(Guid jobId)
        {
            JobId = jobId;
        }

        /// <summary>
        /// When built from messages, JobId stays Guid.Empty; any message gives 400, while an empty
        /// list still gives 202.
        /// </summary>
        public CreateJobResult(MessageList messages)
            : base(messages)
        {
        }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            get
            {
                if (Messages.Any()) return HttpStatusCode.BadRequest;
                return HttpStatusCode.Accepted;
            }
        }
    }

    [DataContract(Namespace = "")]
    public class LookupResult : BaseDTOResult
    {
        public LookupResult()
            : this(null)
        {
        }

        public LookupResult(IDTO dto)
            : base(dto)
        {
        }
    }

    [DataContract(Namespace = "")]
    public class SearchResult : BaseDTOResult
    {
        public SearchResult()
            : this(null)
        {
        }

        /// <summary>
        /// A null dto is replaced by an empty search DTO, so a search with no data reports 200
        /// instead of the base 404.
        /// </summary>
        public SearchResult(IDTO dto)
            : base(dto ?? new SearchResultDTO<NoDataDTO>())
        {
        }

        [DataContract(Namespace = "")]
        private class NoDataDTO : BaseDTO
        {
        }
    }

    [DataContract(Namespace = "")]
    public class UpdateResult : BaseWarningResult
    {
        public UpdateResult()
            : base(new BaseMessage[0])
        {
        }

        public UpdateResult(IEnumerable<BaseMessage> messages)
            : base(messages)
        {
        }

        [DataMember]
        protected override HttpStatusCode SuccessStatusCode
        {
            get { return HttpStatusCode.OK; }
        }
    }

    [DataContract(Namespace = "")]
    public class ValidatePropertiesResult : BaseValidateResult
    {
        public ValidatePropertiesResult()
            : this(null)
        {
        }

        public ValidatePropertiesResult(ValidateDTO dto) 
            : base(dto)
        {
        }
    }

    [DataContract(Namespace = "")]
    public class ValidateResult : BaseValidateResult
    {
        public ValidateResult()
            : this(null)
        {
        }

        public ValidateResult(ValidateDTO dto)
            : base(dto)
        {
        }
    }

    /// <summary>
    /// KnownType lets DataContractSerializer read and write both concrete subclasses where this
    /// base type is declared.
    /// </summary>
    [KnownType(typeof(ValidateResult))]
    [KnownType(typeof(ValidatePropertiesResult))]
    [DataContract(Namespace = "")]
    public abstract class BaseValidateResult : BaseDTOResult
    {
        /// <summary>
        /// A null dto becomes a new ValidateDTO, so StatusCode can cast DTO without getting null.
        /// </summary>
        protected BaseValidateResult(ValidateDTO dto) 
            : base(dto ?? new ValidateDTO())
        {
        }

        [DataMember]
        public override HttpStatusCode StatusCode
        {
            get
            {
                System.Diagnostics.Debug.Assert(DTO != null, "DTO != null");
                var validationDTO = (ValidateDTO)DTO;

                // No validation items means 200 OK; one or more items means 409 Conflict.
                if (validationDTO.Items.Length == 0) return HttpStatusCode.OK;

                return HttpStatusCode.Conflict;
            }
        }
    }
}
