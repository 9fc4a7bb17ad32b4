// Missing generated code (swagger-codegen model), written from its callers (088): one privacy-log row.
using System;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Model
{
    /// <summary>
    /// Data
    /// </summary>
    [DataContract]
    public partial class Data
    {
        [JsonConverter(typeof(StringEnumConverter))]
        public enum ModeEnum
        {
            [EnumMember(Value = "Frontoffice")]
            Frontoffice = 1,
            [EnumMember(Value = "Backoffice")]
            Backoffice = 2
        }

        [JsonConverter(typeof(StringEnumConverter))]
        public enum ActionEnum
        {
            [EnumMember(Value = "Exec")]
            Exec = 1,
            [EnumMember(Value = "Login")]
            Login = 2,
            [EnumMember(Value = "LoginFailed")]
            LoginFailed = 3,
            [EnumMember(Value = "Logout")]
            Logout = 4,
            [EnumMember(Value = "Message")]
            Message = 5,
            [EnumMember(Value = "ChangeMode")]
            ChangeMode = 6
        }

        [JsonConverter(typeof(StringEnumConverter))]
        public enum OperationEnum
        {
            [EnumMember(Value = "Create")]
            Create = 1,
            [EnumMember(Value = "Read")]
            Read = 2,
            [EnumMember(Value = "Update")]
            Update = 3,
            [EnumMember(Value = "Delete")]
            Delete = 4
        }

        [DataMember(Name = "rowID", EmitDefaultValue = false)]
        [JsonProperty("rowID")]
        public int? RowID { get; set; }

        [DataMember(Name = "solradexID", EmitDefaultValue = false)]
        [JsonProperty("solradexID")]
        public string SolradexID { get; set; }

        [DataMember(Name = "localUser", EmitDefaultValue = false)]
        [JsonProperty("localUser")]
        public string LocalUser { get; set; }

        [DataMember(Name = "client", EmitDefaultValue = false)]
        [JsonProperty("client")]
        public string _Client { get; set; }

        [DataMember(Name = "timeStamp", EmitDefaultValue = false)]
        [JsonProperty("timeStamp")]
        public DateTime? TimeStamp { get; set; }

        [DataMember(Name = "mode", EmitDefaultValue = false)]
        [JsonProperty("mode")]
        public ModeEnum? Mode { get; set; }

        [DataMember(Name = "application", EmitDefaultValue = false)]
        [JsonProperty("application")]
        public string Application { get; set; }

        [DataMember(Name = "function", EmitDefaultValue = false)]
        [JsonProperty("function")]
        public string Function { get; set; }

        [DataMember(Name = "action", EmitDefaultValue = false)]
        [JsonProperty("action")]
        public ActionEnum? Action { get; set; }

        [DataMember(Name = "operation", EmitDefaultValue = false)]
        [JsonProperty("operation")]
        public OperationEnum? Operation { get; set; }

        [DataMember(Name = "message", EmitDefaultValue = false)]
        [JsonProperty("message")]
        public string Message { get; set; }
    }
}
