/*
 * Exported through MEF as one IMenuItem, this entry supplies the configuration title and
 * description resource strings, a Configure.png image URI, and the panel to display. The panel is
 * not built here: MEF injects a ConfigurationUserControl into the private field during
 * composition.
 */
using System;
using System.ComponentModel.Composition;
using System.Windows.Controls;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Utility;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.MenuItems
{
    [Export(typeof (IMenuItem))]
    public class ConfigurationMenuItem : IMenuItem
    {
        /// <summary>
        /// The URI is built once per instance from the resource name, and the getter returns that
        /// same object each time.
        /// </summary>
        private readonly Uri _itemImageUri = new Uri(TSConstants.CreateResourceUri("Configure.png"));
        [Import] private ConfigurationUserControl _itemUserControl;

        #region IMenuItem Members

        public string Name
        {
            get { return Properties.Resources.ConfigurationTitle; }
        }

        public string Description
        {
            get { return Properties.Resources.ConfigurationDescription; }
        }

        public Uri ImageUri
        {
            get { return _itemImageUri; }
        }

        public UserControl UserControlPanel
        {
            get { return _itemUserControl; }
        }

        #endregion
    }
}
