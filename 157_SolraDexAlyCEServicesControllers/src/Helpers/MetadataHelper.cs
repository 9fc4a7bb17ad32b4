using System;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Managers;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;

namespace SolraDex.AlyCE.Services.Controllers.Helpers
{
    /// <summary>
    /// Helper per la gestione delle informazioni di metadata,
    /// per entita', manager e DTO.
    /// </summary>
    public static class MetadataHelper
    {
        /// <summary>
        /// Imposta il comportamento di default dell'operazione.
        /// </summary>
        /// <param name="handleXml">Gestisce la codifica XML</param>
        /// <returns>OperationBuilder</returns>
        public static OperationBuilder DefaultDTO(this OperationBuilder operationBuilder, bool handleXml = true)
        {
            if (operationBuilder == null) throw new ArgumentNullException("operationBuilder");
            // JSON is always registered, and it is registered before XML, on both the consume and
            // produce sides.
            var result = operationBuilder.Default().ConsumeMimeType("application/json").ProduceMimeType("application/json");
            // XML is added only on request, and on both sides together.
            if (handleXml) result.ConsumeMimeType("application/xml").ProduceMimeType("application/xml");
            return result;
        }

        /// <summary>
        /// Imposta il comportamento di default dell'operazione.
        /// </summary>
        /// <param name="handleXml">Gestisce la codifica XML</param>
        /// <returns>OperationBuilder</returns>
        public static OperationBuilder DefaultText(this OperationBuilder operationBuilder, bool handleXml = true)
        {
            if (operationBuilder == null) throw new ArgumentNullException("operationBuilder");
            // The request body may be JSON, or XML when handleXml is set, but the response is
            // always HTML.
            var result = operationBuilder.Default().ConsumeMimeType("application/json");
            if (handleXml) result.ConsumeMimeType("application/xml");
            return result.ProduceMimeType("text/html");
        }

        /// <summary>
        /// Imposta il comportamento di default dell'operazione.
        /// </summary>
        /// <returns>OperationBuilder</returns>
        public static OperationBuilder Default(this OperationBuilder operationBuilder)
        {
            if (operationBuilder == null) throw new ArgumentNullException("operationBuilder");
            // Every operation built through the defaults gets these two query parameters.
            return operationBuilder.Parameters(new[]
            {
                new Parameter
                {
                    // The working environment is mandatory on every operation. The vertical is
                    // optional.
                    In = ParameterIn.Query,
                    Name = "ambiente",
                    Description = "L'ambiente di lavoro",
                    Required = true,
                    Type = Primitive.FromType(typeof (string)).Type
                },
                new Parameter
                {
                    In = ParameterIn.Query,
                    Name = "verticale",
                    Description = "Il verticale di lavoro",
                    Required = false,
                    Type = Primitive.FromType(typeof (string)).Type
                },
            });
        }

        /// <summary>
        /// Prova ad estrarre una descrizione disponibile sull'oggetto descrizioni.
        /// </summary>
        /// <param name="descriptions">Descrizioni</param>
        /// <returns>Stringa</returns>
        internal static string TryGetDescription(this IDescriptions descriptions)
        {
            // The full description is preferred over the short one. Empty strings count as
            // missing, so the result is either text or null, never "".
            if (descriptions == null) return null;
            if (!string.IsNullOrEmpty(descriptions.Description)) return descriptions.Description;
            if (!string.IsNullOrEmpty(descriptions.ShortDescription)) return descriptions.ShortDescription;
            return null;
        }

        /// <summary>
        /// Imposta la prima lettera minuscola in una stringa.
        /// </summary>
        /// <param name="s">Stringa</param>
        /// <returns>Stringa con prima lettera minuscola</returns>
        public static string LowerCaseFirstLetter(this string s)
        {
            if (s == null) return null;
            if (s.Length == 0) return s;
            // For example, "CustomerId" becomes "customerId". ToLower uses the current culture.
            string first = s.Substring(0, 1).ToLower();
            return (s.Length == 1) ? first : first + s.Substring(1);
        }
    }
}
