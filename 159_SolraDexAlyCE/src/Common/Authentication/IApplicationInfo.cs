/*
 * Describes one application instance: its name, description and base namespace, plus seven
 * factories that build activation data for its parts. Each Create method takes a component name
 * with a biz, entity or DTO name and returns an IActivationInfo, whose ResolveType gives the
 * runtime type; the interface fixes only these signatures.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public interface IApplicationInfo
  {
    /// <summary>
    /// Nome dell'istanza dell'applicazione nell'AppRuntime
    /// </summary>
    string Name { get; }

    /// <summary>
    /// Descrizione dell'applicazione
    /// </summary>
    string Description { get; set; }

    /// <summary>
    /// Nome della base da utilizzare come namespace
    /// </summary>
    string BaseNamespace { get; set; }

    IActivationInfo CreateBizActivationInfo(string bizName, string componentName);
    IActivationInfo CreateDalActivationInfo(string bizName, string componentName);
    IActivationInfo CreateEntityActivationInfo(string entityName, string componentName);
    IActivationInfo CreateKeyActivationInfo(string entityName, string componentName);
    IActivationInfo CreateObjectParamActivationInfo(string bizName, string componentName);
    IActivationInfo CreateSetActivationInfo(string entityName, string componentName);
    IActivationInfo CreateDTOActivationInfo(string dtoName, string componentName);


  }
}
