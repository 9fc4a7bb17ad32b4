namespace FenriVia.Configurator.ViewModels
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.EventServices.Base;

    /// <summary>
    /// Keeps the environments selected for a service, each with its company code and application
    /// user; the environment rows read and change their selection through it.
    /// </summary>
    public interface ICanHandleSelectedEnvironment
    {
        IList<EnvironmentConfiguration> EnvironmentConfigurations { get; }

        void AddSelection(string envScope);

        void RemoveSelection(string envScope);
    }
}
