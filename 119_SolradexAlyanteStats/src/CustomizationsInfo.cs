/*
 * Describes customizations as three lists: external programs, programs and scripts. The
 * constructor creates none of the lists, so each stays null, and XmlSerializer skips it, until a
 * caller assigns it. Each entry type keeps a StartId in memory only, through XmlIgnore, and writes
 * its other values as attributes under its own element name.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats {
    public class CustomizationsInfo {
        #region Constructor
        public CustomizationsInfo() {
        }
        #endregion

        #region Public Properies

        public List<ExtProgramInfo> ExtPrograms { get; set; }

        public List<ProgramInfo> Programs { get; set; }


        public List<ScriptInfo> Scripts { get; set; }
        #endregion
    }

    [XmlType("ExtProgram")]
    public class ExtProgramInfo {
        #region Constructor

        public ExtProgramInfo() {
        }

        /// <summary>
        /// Chains to this(), which sets nothing, then copies the three arguments.
        /// </summary>
        public ExtProgramInfo(int startId, string exeName, string description) : this() {
            StartId = startId;
            ExeName = exeName;
            Description = description;

        }

        #endregion

        #region Public Properies

        [XmlIgnore()]
        public int StartId { get; set; }

        [XmlAttribute()]
        public string ExeName { get; set; }

        [XmlAttribute()]
        public string Description { get; set; }

        #endregion
    }

    [XmlType("Program")]
    public class ProgramInfo {
        #region Constructor

        public ProgramInfo() {
        }

        public ProgramInfo(int startId, string dllName, string description, CustomExtension customInfo)
            : this() {
            StartId = startId;
            DllName = dllName;
            Description = description;
            Custom = customInfo;

        }

        #endregion

        #region Public Properies
        
        [XmlIgnore()]
        public int StartId { get; set; }

        [XmlAttribute()]
        public string DllName { get; set; }

        [XmlAttribute()]
        public string Description { get; set; }

        /// <summary>
        /// Typed as CustomExtension, so it is written with xsi:type when it holds one of the
        /// subclasses listed on that base.
        /// </summary>
        public CustomExtension Custom { get; set; }

        #endregion
    }

    [XmlType("Script")]
    public class ScriptInfo {
        #region Constructor

        public ScriptInfo() {
            // The three-argument constructor keeps these placeholders, since it chains here and
            // never sets CompanyID or DllName.
            this.CompanyID = "?";
            this.DllName = "?";
        }

        public ScriptInfo(int startId, string persId, string className) : this() {
            StartId = startId;
            PersId = persId;
            ClassName = className;

        }

        #endregion

        #region Public Properies
        [XmlIgnore()]
        public int StartId { get; set; }

        [XmlAttribute()]
        public string PersId { get; set; }

        [XmlAttribute()]
        public string ClassName { get; set; }

        [XmlAttribute()]
        public string CompanyID { get; set; }

        [XmlAttribute()]
        public string DllName { get; set; }

        public CustomExtension Custom { get; set; }

        #endregion
    }
}
