using System;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Type de description
    /// </summary>
    [Serializable]
    public enum DescriptionMemberType
    {
        /// <summary>
        /// Type definition
        /// </summary>
        TypeInfo = 1,

        /// <summary>
        /// Property member definition
        /// </summary>
        Property = 2,

        /// <summary>
        /// Field member definition
        /// </summary>
        Field = 3, 
    }
}
