using BELRAVEX.Serialization;


namespace BELRAVEX
{
    /// <summary>
    /// Represents CBI Model with content type to sign
    /// </summary>
    internal class cbi_BankLinkUploadRequestDTO
    {
        /// <summary>
        /// The upload body for CBI files; it carries no iban, unlike the xls model.
        /// </summary>
        public string transmitterId;
        public string senderId;
        public string content;
        public string fileName;
        public string batchId;
        public string packageId;
        public string annotation;

        /// <summary>
        /// Get cbi json representation
        /// </summary>
        /// <returns></returns>
        internal string ToJson()
        {
            // Serializes every public field, including those that are null or empty.
            ISerializer<cbi_BankLinkUploadRequestDTO> serializer = SerializerFactory<cbi_BankLinkUploadRequestDTO>.Create(SerializerType.Json);
            return serializer.Serialize(this);
        }
    }

    /// <summary>
    /// Represents xls Model with content type to sign
    /// </summary>
    internal class xls_BankLinkUploadRequestDTO
    {
        /// <summary>
        /// Same as the CBI model plus iban, which only this form carries.
        /// </summary>
        public string transmitterId;
        public string senderId;
        public string content;
        public string fileName;
        public string batchId;
        public string packageId;
        public string annotation;
        public string iban;

        /// <summary>
        /// Get xls json representation
        /// </summary>
        /// <returns></returns>
        internal string ToJson()
        {
            // The JSON form of this upload body, including the iban field.
            ISerializer<xls_BankLinkUploadRequestDTO> serializer = SerializerFactory<xls_BankLinkUploadRequestDTO>.Create(SerializerType.Json);
            return serializer.Serialize(this);
        }
    }

}
