/*
 * Contract exposing a readable and writable BaseObjectParamsInfo on whatever type implements it.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    using SolraDex.AlyCE.DomainModel;

    public interface IParamsInfoProvider
    {
        BaseObjectParamsInfo ParamsInfo { get; set; }
    }
}
