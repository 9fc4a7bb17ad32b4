/*
 * Supplies Swagger model metadata for StatoDTO in the same way. GetModelData passes a lazily
 * cached delegate to SwaggerModelData.ForType, and BuildModelData describes the type and marks
 * IdStato, Seq and IndTipoStato as required, listing the four IndTipoStato codes in its
 * description text.
 */
namespace SolraDex.FenriVia.CO_Extendibility.Metadata
{
    using SM = Nancy.Swagger.SwaggerModelData;

    using SolraDex.FenriVia.CO_Extendibility.DTO;

    /// <summary>
    /// Provides model data to represent a <see cref="StatoDTO"/> object.
    /// </summary>
    public class StatoDTOModelDataProvider : Nancy.Swagger.Services.ISwaggerModelDataProvider
    {
        /// <summary>
        /// Filled on the first GetModelData call and reused afterwards; each assignment stores the
        /// same static method, so repeated first calls yield equal delegates.
        /// </summary>
        private static System.Action<Nancy.Swagger.SwaggerModelDataBuilder<SolraDex.FenriVia.CO_Extendibility.DTO.StatoDTO>> s_buildModelData;

        /// <summary>
        /// Gets the data.
        /// </summary>
        /// <returns>The <see cref="SwaggerModelData"/>object</returns>
        public SM GetModelData()
        {
            if (s_buildModelData == null)
            {
                s_buildModelData = BuildModelData;
            }

            return SM.ForType<StatoDTO>(s_buildModelData);
        }

        private static void BuildModelData(Nancy.Swagger.SwaggerModelDataBuilder<SolraDex.FenriVia.CO_Extendibility.DTO.StatoDTO> builder)
        {
            builder.Description("Anagrafica stato");

            // Shared by all three Required calls, so the flag applies to every property at once.
            const bool isRequired = true;

            // Id Stato
            builder.Property(x => x.IdStato).Description("Codice stato").Required(isRequired);

            // Sequenza Stato
            builder.Property(x => x.Seq).Description("Numero sequenziale di stato").Required(isRequired);

            // Indicatore tipo stato
            builder.Property(x => x.IndTipoStato).Description("Indicatore tipo stato: 0 - stato standard, 1 - stato decisionale, 2 - stato autorizzato, 3 -  stato non autorizzato").Required(isRequired);
        }
    }
}
