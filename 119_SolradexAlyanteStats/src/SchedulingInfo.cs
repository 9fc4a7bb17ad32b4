/*
 * Scheduling attributes of a message type. The constructor picks Recurring and Current, and the
 * three date strings stay null and are omitted until set.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class SchedulingInfo {
        #region Constructor

        public SchedulingInfo() {
            SchedMode = SchedulingMode.Recurring;
            Progress = ProgressType.Current;
        }

        #endregion

        #region Public Properies

        /// <summary>
        /// Written under the attribute name Mode, not SchedMode.
        /// </summary>
        [XmlAttribute("Mode")]
        public SchedulingMode SchedMode { get; set; } //Single, Recurring

        [XmlAttribute()]
        public ProgressType Progress { get; set; } //Current, First, Last

        [XmlAttribute()]
        public string ActivationDate { get; set; }

        [XmlAttribute()]
        public string ExpireDate { get; set; }

        [XmlAttribute()]
        public string NextDate { get; set; }


        #endregion

        #region Enums

        /// <summary>
        /// First is the enum's zero value, so Current comes only from the constructor, not from the
        /// type's default.
        /// </summary>
        public enum ProgressType {
            First,
            Current,
            Last
        };

        public enum SchedulingMode {
            Single,
            Recurring
        };

        #endregion
    }
}
