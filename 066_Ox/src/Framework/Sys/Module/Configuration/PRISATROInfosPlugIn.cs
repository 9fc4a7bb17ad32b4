/*
 * Describes one plug-in entry of the configuration file as a ConfigurationElement with two
 * required attributes: "nameplugin", marked as key, and "partialload", a boolean. The static
 * constructor builds both ConfigurationProperty objects once and registers them in a shared
 * collection, which the Properties override hands to the configuration system. The NamePlugIn and
 * PartialLoad accessors then read and write values through those same property objects.
 */
using System.Configuration;
using Ox.Framework.Sys.Utils;
namespace Ox.Framework.Sys.Module.Configuration
{
	/// <summary>
	/// Description résumée de PRISATROInfosPlugIn.
	/// </summary>
	public sealed class PRISATROInfosPlugIn : ConfigurationElement
	{
		#region "Constantes"
		
		/// <summary>
		/// Characters a plug-in name may not contain; the string validator also enforces the
		/// minimum and maximum lengths below.
		/// </summary>
		private const string cst_InvalideCarac = " ~!@#$%^&*()[]{}/;'\"|\\";
		private const int cst_MinCarac = 1;
		private const int cst_MaxCarac = 255;
		
		private const string cst_p_PartialLoad = "partialload";
		private const string cst_p_NamePlugIn = "nameplugin";
		#endregion
		
		#region "Variables"
		
		private static ConfigurationPropertyCollection propertyCollection;
		
		
		private static readonly ConfigurationProperty propNamePlugIn;
		private static readonly ConfigurationProperty propPartialLoad;
		
		private static ConfigurationValidatorBase nonEmptyStringValidator;
		private static System.ComponentModel.TypeConverter whiteSpaceTrimStringConverter;
		#endregion
		
		#region "Constructor statique"
		
		static PRISATROInfosPlugIn()
		{
			propertyCollection = new ConfigurationPropertyCollection();
			
			
			// The converter trims the name before the validator checks it, so " MyPlugin " becomes
			// "MyPlugin" and passes. A space is among the refused characters, so "My Plugin" fails
			// validation.
			nonEmptyStringValidator = new System.Configuration.StringValidator(cst_MinCarac, cst_MaxCarac, cst_InvalideCarac);
			whiteSpaceTrimStringConverter = new System.Configuration.WhiteSpaceTrimStringConverter();
			
			propPartialLoad = new System.Configuration.ConfigurationProperty(cst_p_PartialLoad, typeof(bool), true, System.Configuration.ConfigurationPropertyOptions.IsRequired);
			propNamePlugIn = new System.Configuration.ConfigurationProperty(cst_p_NamePlugIn, typeof(string), null, whiteSpaceTrimStringConverter, nonEmptyStringValidator, System.Configuration.ConfigurationPropertyOptions.IsRequired | System.Configuration.ConfigurationPropertyOptions.IsKey);
			
			propertyCollection.Add(propPartialLoad);
			propertyCollection.Add(propNamePlugIn);
		}
		#endregion
		
		#region "Properties"
		
		/// <summary>
		/// Every instance shares the one static collection, so the set of properties is fixed for
		/// the type.
		/// </summary>
		protected override ConfigurationPropertyCollection Properties
		{
			get
			{
				return propertyCollection;
			}
		}
		#endregion
		
		#region "Constructors"
		
		public PRISATROInfosPlugIn()
		{
		}
		#endregion
		
		#region "Deliminateurs de configuration"
		
		[StringValidator(InvalidCharacters = cst_InvalideCarac, MinLength = cst_MinCarac, MaxLength = cst_MaxCarac )]
		[ConfigurationProperty(cst_p_NamePlugIn, IsRequired = true, IsKey = true, DefaultValue = "")]
		public string NamePlugIn
		{
			get { return (string) base[propNamePlugIn]; }
			set { base[propNamePlugIn] = value; }
		}
		
		[ConfigurationProperty(cst_p_PartialLoad, IsRequired = true, IsKey = false, DefaultValue = true)]
		public bool PartialLoad
		{
			get { return (bool) base[propPartialLoad]; }
			set { base[propPartialLoad] = value; }
		}
		
		#endregion
		
	}
}
