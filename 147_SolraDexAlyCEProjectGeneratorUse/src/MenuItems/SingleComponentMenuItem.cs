/*
 * Exported through MEF as one IMenuItem, this entry supplies the working-component title, a
 * description resource string, a Component.png image URI, and the panel to show. MEF injects the
 * SingleComponentUserControl into the private field when it composes this object.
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
    public class SingleComponentMenuItem : IMenuItem
    {
        private readonly Uri _itemImageUri = new Uri(TSConstants.CreateResourceUri("Component.png"));
        /// <summary>
        /// Null until MEF composition fills it, so UserControlPanel returns null before then.
        /// </summary>
        [Import] private SingleComponentUserControl _itemUserControl;

        #region IMenuItem Members

        public string Name
        {
            get { return Properties.Resources.WorkingComponentTitle; }
        }

        public string Description
        {
            get { return Properties.Resources.GeneralOptionsDescription; }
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
