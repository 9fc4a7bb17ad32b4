/*
 * Reads the service-layer descriptors: a controller by name, the controller names of a component,
 * and a DTO by name.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.Resources;

namespace SolraDex.AlyCE.MetaData.DescriptorsProvider {
  public interface IServiceDescriptorProvider {
    IControllerDescriptor ReadControllerDescriptor(string controllerName);

    IList<string> ReadControllerDescriptorNamesByComponent(string componentName);

    IDTODescriptor ReadDTODescriptor(string dtoName);
  }
}
