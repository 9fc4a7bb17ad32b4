namespace Ox.Framework.Sys
{
    using System;
    using System.Reflection;

    //INTERFACE Ox.Framework.Sys.IITCMetaInfo;

    /// <summary>
    /// Abstraction d'un fournisseur d'information sur les métadonnées.
    /// </summary>
	public interface IITCMetaInfo
    {
        /// <summary>
        /// Meta data from a assembly.
        /// </summary>
        ICustomAttributeProvider MetaData { get; }
        /// <summary>
        /// Id of interface.
        /// </summary>
        Guid UID { get; }
        /// <summary>
        /// Name of interface.
        /// </summary>
        string MetaName { get; }
        /// <summary>
        /// Version of assembly.
        /// </summary>
        Version Vers { get; }
        /// <summary>
        /// Version significative.
        /// </summary>
        Version SignificantVers {get;}
	}
}
