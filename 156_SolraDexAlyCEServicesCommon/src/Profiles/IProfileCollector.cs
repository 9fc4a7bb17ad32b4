/*
 * Gathers AutoMapper type map configurations into one sequence.
 */
using AutoMapper.Configuration;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Profiles
{
    public interface IProfileCollector
    {
        IEnumerable<ITypeMapConfiguration> CollectConfigurations();
    }
}
