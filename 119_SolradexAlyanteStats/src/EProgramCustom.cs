/*
 * Custom block for a program entry. Report name, report type and user parameters default to "?".
 * Subvoce, ClassName, ProgramType and Module stay null and are omitted until set. It is one of the
 * types that CustomExtension lists in XmlInclude.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats
{
    public class EProgramCustom : CustomExtension
    {
        #region Constructor

        public EProgramCustom()
        {
            ReportName = "?";
            ReportType = "?";
            UserParams = "?";
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string Subvoce { get; set; }
        [XmlAttribute()]
        public string ClassName { get; set; }
        [XmlAttribute()]
        public string ProgramType { get; set; }
        [XmlAttribute()]
        public string ReportType { get; set; }
        [XmlAttribute()]
        public string ReportName { get; set; }
        [XmlAttribute()]
        public string Module { get; set; }
        [XmlAttribute()]
        public string UserParams { get; set; }

        #endregion
    }
}
