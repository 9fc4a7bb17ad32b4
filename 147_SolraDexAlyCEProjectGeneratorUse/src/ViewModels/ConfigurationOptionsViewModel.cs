/*
 * Builds a read-only tree of configuration nodes by reflecting over ApplicationOptions, and saves
 * those options on command. Root nodes come from ApplicationOptions properties marked with
 * OptionAttribute, sorted by OrderAttribute, read as static values and shown bold with a Configure
 * icon. RecursivelySetTreeNodes then adds child nodes from the option properties of each node's
 * property type. The tree is built on the first read of ConfigurationSections and reused
 * afterwards. Saving calls ApplicationOptions.Save and reports either success or the exception
 * message in a message box.
 */
#region using directives
using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Reflection;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Utility;
using System.Windows.Media.Imaging;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure;
using System.ComponentModel.Composition;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
using MessageBox = Microsoft.Windows.Controls.MessageBox;
#endregion

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
	/// <summary>
	/// View model to view the configuration options 
	/// </summary>
	[Export]
	public class ConfigurationOptionsViewModel : BaseViewModel
	{
		/// <summary>
		/// Created with only a factory, the Lazy runs InitConfigSectionTree once, even under
		/// concurrent reads, and then keeps returning the same collection.
		/// </summary>
		private readonly Lazy<ReadOnlyCollection<ConfigurationElementViewModel>> _configSectionLazy;

		/// <summary>
		/// Initializes a new instance of the <see cref="ConfigurationOptionsViewModel"/> class.
		/// </summary>
		public ConfigurationOptionsViewModel()
		{
			SaveOptionsCommand = new DelegateCommand(ExecuteSaveOptions);
			_configSectionLazy = new Lazy<ReadOnlyCollection<ConfigurationElementViewModel>>(InitConfigSectionTree);
		}

		/// <summary>
		/// Gets the configuration sections.
		/// </summary>
		/// <value>The configuration sections.</value>
		public ReadOnlyCollection<ConfigurationElementViewModel> ConfigurationSections
		{
			get
			{
				return _configSectionLazy.Value;
			}
		}

		/// <summary>
		/// Gets or sets the save options command.
		/// </summary>
		/// <value>The save options command.</value>
		public ICommand SaveOptionsCommand { get; set; }

		/// <summary>
		/// Executes the save options.
		/// </summary>
		/// <param name="obj">The obj.</param>
		private void ExecuteSaveOptions(object obj)
		{
			try
			{
				// An IOException is shown with an exclamation icon and any other exception with an
				// error icon. Both handlers return early, so the success message appears only when
				// Save completes.
				ApplicationOptions.Save();
			}
			catch (IOException ioex)
			{
				MessageBox.Show(ioex.Message, Properties.Resources.ConfigurationTitle, 
					System.Windows.MessageBoxButton.OK, MessageBoxImage.Exclamation);
				return;
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, Properties.Resources.ConfigurationTitle, System.Windows.MessageBoxButton.OK, MessageBoxImage.Error);
				return;
			}

			MessageBox.Show(Properties.Resources.ConfigSaved, Properties.Resources.ConfigurationTitle, 
				System.Windows.MessageBoxButton.OK, MessageBoxImage.Information);
		}

		/// <summary>
		/// Inits the config section tree.
		/// </summary>
		/// <returns></returns>
		private ReadOnlyCollection<ConfigurationElementViewModel> InitConfigSectionTree()
		{
			IList<ConfigurationElementViewModel> retVal = new List<ConfigurationElementViewModel>();
			// GetValue(null) below only works for static properties, so every OptionAttribute
			// property of ApplicationOptions must be static. Properties with the same order value
			// keep the order that GetProperties returned them in.
			var rootProps = from p in typeof(ApplicationOptions).GetProperties()
							where p.CustomAttributes.Any(attr => attr.AttributeType == typeof(OptionAttribute))
							orderby GetOrderValue(p)
							select p;

			foreach (var info in rootProps)
			{
				object rootValue = info.GetValue(null);
				// The root's parent is null. Its header prefers a DisplayName on the type of the
				// value it holds over one on the property.
				ConfigurationElementViewModel item = new ConfigurationElementViewModel(GetHeader(info, rootValue), rootValue, null);
				item.ImgSource = new BitmapImage(new Uri(TSConstants.CreateResourceUri("Configure.png")));
				item.FontWgt = FontWeights.Bold;

				RecursivelySetTreeNodes(info, item);
				retVal.Add(item);
			}

			return new ReadOnlyCollection<ConfigurationElementViewModel>(retVal);
		}

		/// <summary>
		/// Gets the order value.
		/// </summary>
		/// <param name="p">The p.</param>
		/// <returns></returns>
		private int GetOrderValue(PropertyInfo p)
		{
			OrderAttribute orderAttrib = p.GetCustomAttribute<OrderAttribute>();
			// A property without OrderAttribute sorts as 99, so one marked with Order 1 comes
			// first and unmarked ones follow among any that are explicitly ordered 99.
			return (orderAttrib == null) ? 99 : orderAttrib.Order;
		}
    
		/// <summary>
		/// Recursively sets the tree nodes.
		/// </summary>
		/// <param name="info">The info.</param>
		/// <param name="item">The item.</param>
		private void RecursivelySetTreeNodes(PropertyInfo info, ConfigurationElementViewModel item)
		{
			// For a sealed class, inherited public option properties are included as well. For any
			// other type only properties declared on the type itself are used, so options on a
			// base class are not listed.
			IEnumerable<PropertyInfo> propInfos = info.PropertyType.IsSealed && info.PropertyType.IsClass 
				? info.PropertyType.GetProperties(BindingFlags.Instance | BindingFlags.Public)
					.Where(p => p.CustomAttributes.Any(att => att.AttributeType == typeof(OptionAttribute))) 
				: info.PropertyType.GetProperties(BindingFlags.Instance | BindingFlags.Public | BindingFlags.DeclaredOnly)
					.Where(p => p.CustomAttributes.Any(att => att.AttributeType == typeof(OptionAttribute)));

			foreach (var info1 in propInfos)
			{
				// ExcludeAttribute removes the property and its whole subtree from the tree.
				if (info1.CustomAttributes.Any(attrib => attrib.AttributeType == typeof(ExcludeAttribute)))
					continue;

				var browsable = info1.GetCustomAttribute<BrowsableAttribute>(false);
				// A property passes this check only when it carries BrowsableAttribute set to
				// false; one without the attribute, or set to true, is skipped.
				if (browsable == null || browsable.Browsable)
					continue;

				// Child values are read from the parent node's Tag, so no children are added under
				// a node whose Tag is null.
				if (item.Tag != null)
				{
					ConfigurationElementViewModel childitem = new ConfigurationElementViewModel(GetHeader(info1), info1.GetValue(item.Tag), item);
					item.Children.Add(childitem);

					// Depth follows the nesting of property types. Child nodes get neither the
					// icon nor the bold weight that root nodes get.
					RecursivelySetTreeNodes(info1, childitem);
				}
			}
		}

		/// <summary>
		/// Gets the header.
		/// </summary>
		/// <param name="itemInfo">The item info.</param>
		/// <returns></returns>
		private string GetHeader(PropertyInfo itemInfo, object value = null)
		{
		    // Header order is DisplayName on the value's type, then DisplayName on the property,
		    // then the property name. A child is called without a value, so for a property Output
		    // with DisplayName "Output folder" the header is "Output folder", and without the
		    // attribute it is "Output".
		    return (value != null && value.GetType().CustomAttributes.Any(att => att.AttributeType == typeof(DisplayNameAttribute)))
		        ? value.GetType().GetCustomAttribute<DisplayNameAttribute>().DisplayName
                : (itemInfo.CustomAttributes.Any(att => att.AttributeType == typeof(DisplayNameAttribute)))
                    ? itemInfo.GetCustomAttribute<DisplayNameAttribute>().DisplayName
                    : itemInfo.Name;
		}
	}
}
