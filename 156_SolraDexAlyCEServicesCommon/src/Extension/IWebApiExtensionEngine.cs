/*
 * Factory for extender objects that implement a DTO extension interface for a given extended type.
 */
using System;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Converters;
using SolraDex.AlyCE.Services.Common.Helpers;

namespace SolraDex.AlyCE.Services.Common.Extension
{
    public interface IWebApiExtensionEngine
    {
        /// <summary>
        /// The constraints require a class with a parameterless constructor that is both an
        /// IExtenderExecutor and the extension interface for TDTO.
        /// </summary>
        TExtenderType CreateExtender<TExtenderType, TExtensionInterface, TDTO>(Type extendedType)
            where TExtenderType : class, IExtenderExecutor, TExtensionInterface, new()
            where TExtensionInterface : IDTOBaseExtender<TDTO>
            where TDTO : IDTO;
    }
}
