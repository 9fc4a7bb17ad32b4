/*
 * Reads the plug-in section of the configuration file and loads the assemblies it lists. The
 * static constructor registers one unnamed default collection of PRISATROInfosPlugIn entries,
 * exposed through PlugInCollection. ChargeModules walks that collection and loads each named
 * assembly into the current application domain.
 */
using System;
using System.Configuration;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Module.Configuration.Classes;

namespace Ox.Framework.Sys.Module.Configuration
{
	/// <summary>
	/// Description résumée de PRISATROPlugInSection.
	/// </summary>
	public sealed class PRISATROPlugInSection : ConfigurationSection
	{
		#region "Constantes"
		public const string cst_NameSection = "modulesplugin";

		#endregion
		
		#region "Variables"
		private static readonly ConfigurationProperty propPluginCollection;
		
		private static ConfigurationPropertyCollection properties; //Ref sur la collection de propriétées
		#endregion
		
		#region "Constructor statique"
		
		static PRISATROPlugInSection()
		{
			//Instanciation des variables statiques
			properties = new ConfigurationPropertyCollection();

			// With a null name and IsDefaultCollection, the plug-in entries sit directly inside
			// the section element, without a wrapper element.
			propPluginCollection = new ConfigurationProperty(null, typeof (PRISATROInfosPlugInCollection),null,
				ConfigurationPropertyOptions.IsDefaultCollection);


			properties.Add(propPluginCollection);
		}
		#endregion
		
		#region "Properties"
		
		protected override ConfigurationPropertyCollection Properties
		{
			get { return properties; }
		}
		#endregion
		
		#region "Constructors"
		
		public PRISATROPlugInSection()
		{
		}
		#endregion
		#region "Deliminateurs de configuration"
		
		[ConfigurationProperty("", IsKey = true, DefaultValue = "")]
		public PRISATROInfosPlugInCollection PlugInCollection
		{
			get { return (PRISATROInfosPlugInCollection) base[propPluginCollection]; }
		}
		#endregion
		
		#region "Methodes Publiques presonalisées"
		/// <summary>
		/// Defers to ConfigurationSection, which returns the section object itself.
		/// </summary>
		protected override object GetRuntimeObject()
		{
			return base.GetRuntimeObject(); 
		}
		#endregion

		#region "Internal"

		internal static void ChargeModules(PRISATROPlugInSection modulesPlugIn)
		{
			Boolean flg = ClassUtils.Assigned(modulesPlugIn);
			if (flg)
			{
				// Entries load in the order they appear. An entry with PartialLoad false throws at
				// that point, and assemblies loaded for earlier entries stay loaded in the domain.
				foreach (PRISATROInfosPlugIn plugIn in modulesPlugIn.PlugInCollection)
				{
					// The configured name is passed to AppDomain.Load as an assembly name, not as
					// a file path.
					if (plugIn.PartialLoad) AppDomain.CurrentDomain.Load(plugIn.NamePlugIn);
					else throw new PRISATROInfosPlugInException("PRISATROSytemModulesSectionGroupe.ChargeModules","Chargement non géré!!");
				}
			}
		}
		#endregion
		
		
		
		
	}
}
