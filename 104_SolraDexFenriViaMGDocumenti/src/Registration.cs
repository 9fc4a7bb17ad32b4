using System.Collections.Generic;
using AutoMapper;
using AutoMapper.Configuration;
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.MG_Documenti
{
    /// <summary>
    /// Registrazione automapper
    /// </summary>
    public class Registration : BaseRegistration
    {
        /// <inheritdoc />
        public override IEnumerable<ITypeMapConfiguration> AddProfiles(
            IMapperConfigurationExpression config)
        {
            // Properties with internal getters are mapped as well as public ones. Protected or
            // private getters are still skipped. This must be set before the base profiles are
            // added, so it takes effect for them.
            config.ShouldMapProperty = p => p.GetMethod.IsPublic || p.GetMethod.IsAssembly;
            return base.AddProfiles(config);
        }
    }
}
