// Written from the callers in this part (the original file is missing): the setup settings of the
// data connector, saved as XML by DataApplicationHelper.
using System;
using System.Xml.Serialization;

namespace Ox.Sys.JalsaLio.Data
{
    [Serializable]
    [XmlRoot("Config")]
    public sealed class ConfigEntity : OxObject
    {
        /// <summary>The path of the local database.</summary>
        public string DatabasePath { get; set; }

        /// <summary>Whether the data is shared by all users of the machine.</summary>
        public bool? IsAllUsers { get; set; }

        /// <summary>The ISO language of the setup.</summary>
        public string Language { get; set; }
    }
}
