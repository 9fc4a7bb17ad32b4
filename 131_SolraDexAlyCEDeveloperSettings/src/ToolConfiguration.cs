/*
 * Holds the tool's own settings, serialized to JSON by DeveloperUtility and by ToJson.
 */
using Newtonsoft.Json;

namespace SolraDex.AlyCE.DeveloperSettings
{
    /// <summary>
    /// OptOut serializes every public member not marked as ignored, so both properties end up in
    /// the file.
    /// </summary>
    [JsonObject(MemberSerialization.OptOut)]
    public class ToolConfiguration
    {
        /// <summary>
        /// The field defaults apply when the file is missing or omits a property.
        /// </summary>
        private bool _enableCustomizationLevel = true;
        /// <summary>
        /// Enable customization level check
        /// </summary>
        public bool EnableCustomizationLevel
        {
            get { return _enableCustomizationLevel; }
            set { _enableCustomizationLevel = value; }
        }

        private byte _customizationLevel = 1;
        /// <summary>
        /// Customization level
        /// </summary>
        public byte CustomizationLevel
        {
            get { return _customizationLevel; }
            set { _customizationLevel = value; }
        }

        public override string ToString()
        {
            return string.Format("EnableCustomizationLevel: {0}, CustomizationLevel: {1}", this.EnableCustomizationLevel, this.CustomizationLevel);
        }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }
}
