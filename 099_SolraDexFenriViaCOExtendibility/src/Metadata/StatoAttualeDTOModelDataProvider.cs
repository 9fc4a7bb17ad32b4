/*
 * Supplies Swagger model metadata for StatoAttualeDTO to Nancy.Swagger. GetModelData hands the
 * cached BuildModelData delegate to SwaggerModelData.ForType, which calls it with a builder that
 * sets the type description and marks both properties required.
 */
namespace SolraDex.FenriVia.CO_Extendibility.Metadata
{
    using SM = Nancy.Swagger.SwaggerModelData;

    using SolraDex.FenriVia.CO_Extendibility.DTO;

    /// <summary>
    /// Provides model data to represent a <see cref="StatoAttualeDTO"/> object.
    /// </summary>
    public class StatoAttualeDTOModelDataProvider : Nancy.Swagger.Services.ISwaggerModelDataProvider
    {
        /// <summary>
        /// Set to the BuildModelData method group on the first GetModelData call; every later call
        /// reuses this delegate instead of creating a new one.
        /// </summary>
        private static System.Action<Nancy.Swagger.SwaggerModelDataBuilder<SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO>> s_buildModelData;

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

            return SM.ForType<StatoAttualeDTO>(s_buildModelData);
        }

        private static void BuildModelData(Nancy.Swagger.SwaggerModelDataBuilder<SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO> builder)
        {
            builder.Description("Stato attuale di un'entità.");

            // One constant drives both Required calls, so changing it switches the requirement for
            // the two properties together.
            const bool isRequired = true;

            // StatoCorrente
            builder.Property(x => x.StatoCorrente).Description("Stato corrente in cui si trova il flusso di questa entità.").Required(isRequired);

            // StatiDisponibili
            builder.Property(x => x.StatiDisponibili).Description("Lista di stati disponibili raggiungibili dallo stato corrente.").Required(isRequired);
        }
    }
}
