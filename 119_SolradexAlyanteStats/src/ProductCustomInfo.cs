/*
 * Custom block for a product, with two version strings that default to "?". They carry no XML
 * attributes, so they are written as child elements named after the properties.
 */
using System;
using System.Xml.Serialization;



namespace Solradex.Alyante.Stats
{
    [Serializable()]
    public class ProductCustomInfo : CustomExtension
    {
        #region Constructor
        public ProductCustomInfo()
        {
            VersionePolyedroMain = "?";
            VersionePolyedroBugFix = "?";
        }

        #endregion

        #region Public Properies

        public string VersionePolyedroMain { get; set; }
        public string VersionePolyedroBugFix { get; set; }

        #endregion
    }
}
