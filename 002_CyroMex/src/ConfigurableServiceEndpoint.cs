// ConfigurableServiceEndpoint (missing from the sources; shared by 002_CyroMex and 060_BRALAZA):
// a WCF client endpoint for a contract, whose address and binding come from the named <endpoint> of
// a <configuration><system.serviceModel> XML text that the COM caller passes in, instead of app.config.
// The text is written to %TEMP%\<contract assembly name>.xml (e.g. BRALAZA.xml, which 060's Terminate
// deletes) and read back through System.Configuration.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Configuration;
using System.ServiceModel.Description;

public class ConfigurableServiceEndpoint : ServiceEndpoint
{
    public ConfigurableServiceEndpoint(Type contractType, string configurationXml, string endpointName)
        : base(ContractDescription.GetContract(contractType))
    {
        string path = Path.Combine(Path.GetTempPath(), contractType.Assembly.GetName().Name + ".xml");
        if (!File.Exists(path) || File.ReadAllText(path) != configurationXml)
            File.WriteAllText(path, configurationXml);

        Configuration config = ConfigurationManager.OpenMappedExeConfiguration(
            new ExeConfigurationFileMap { ExeConfigFilename = path }, ConfigurationUserLevel.None);
        ServiceModelSectionGroup serviceModel = ServiceModelSectionGroup.GetSectionGroup(config);

        ChannelEndpointElement endpoint = serviceModel.Client.Endpoints.Cast<ChannelEndpointElement>()
            .FirstOrDefault(e => e.Name == endpointName);
        if (endpoint == null)
            throw new InvalidOperationException(string.Format("Endpoint [{0}] not found in the configuration XML", endpointName));

        BindingCollectionElement bindings = serviceModel.Bindings[endpoint.Binding];
        Binding binding = (Binding)Activator.CreateInstance(bindings.BindingType);
        if (!string.IsNullOrEmpty(endpoint.BindingConfiguration))
            bindings.ConfiguredBindings.First(b => b.Name == endpoint.BindingConfiguration).ApplyConfiguration(binding);

        Name = endpointName;
        Binding = binding;
        Address = new EndpointAddress(endpoint.Address);
    }
}
