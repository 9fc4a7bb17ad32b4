/*
 * Method-level definition: the inherited header plus two identifiers, one text and one integer,
 * copied from an IOxIdMethodInfo. The parameterless constructor leaves all fields at their
 * defaults for the setters to fill.
 */
using System;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    [Serializable]
    [XmlRoot("WSMethodDefinition")]
    public sealed class MelneLinMethodDefinition : MelneLinHeaderDefintion, IMelneLinMethodDefinition
    {
        private string oxIdentifier;
        private int identifier;

        internal MelneLinMethodDefinition()
        { 
        }

        #region Constructor
        /// <summary>
        /// The base constructor fills the header from the same info before the identifiers are
        /// copied.
        /// </summary>
        internal MelneLinMethodDefinition(IOxIdMethodInfo idMethodInfo): base(idMethodInfo)
        {
            this.oxIdentifier = idMethodInfo.OxIdentifier;
            this.identifier = idMethodInfo.Identifier;
        }


        #endregion
               #region IMelneLinMethodDefinition Membres

        public string OxIdentifier
        {
            get { return oxIdentifier; }
            set { oxIdentifier = value; }
        }

        public int Identifier
        {
            get { return identifier; }
            set { identifier = value; }
        }

        #endregion
    }
}
