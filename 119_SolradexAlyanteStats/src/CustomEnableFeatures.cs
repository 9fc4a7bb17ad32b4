/*
 * A CustomExtension that carries a feature mask as a text attribute. XmlSerializer uses the
 * parameterless constructor when it reads one back.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    [Serializable()]
    public class CustomEnableFeatures : CustomExtension {
        public CustomEnableFeatures(string enabledFeaturesMask) {
            this.EnabledFeaturesMask = enabledFeaturesMask;
        }

        public CustomEnableFeatures() : base() { }
        #region Public Properies
        [XmlAttribute()]
        public string EnabledFeaturesMask { get; set; }
        #endregion
    }
}
