/*
 * Lets a component add AutoMapper profiles to a mapper configuration and return the resulting type
 * map configurations.
 */
using AutoMapper.Configuration;
using System.Collections.Generic;
using System.Web;

namespace SolraDex.AlyCE.Services.Common.Helpers
{
    public interface IAutoMapperRegistration
    {
        IEnumerable<ITypeMapConfiguration> AddProfiles(AutoMapper.IMapperConfigurationExpression config);
    }
}
