/*
 * Class-level attribute carrying one name string, fixed at construction and read back through
 * NameDataElement.
 */
namespace Ox.Sys.JalsaLio
{
	#region Using Directives
	using System;
	#endregion

	/// <summary>
	/// Derived classes also report it under inherited reflection lookups.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class, AllowMultiple=false, Inherited=true)]
	public sealed class XMLOverrideDataElementAttribute : OxBaseAttribute
	{
		//Private Fields
		private string nameDataElement = null;
		
		//Public Properties
		public string NameDataElement
		{
			get { return nameDataElement; }
		}
		
		//Constructors
		public XMLOverrideDataElementAttribute(string nameDataElement) 
		{
			this.nameDataElement = nameDataElement;
		}

		/// <summary>
		/// Parameterless form leaves NameDataElement null.
		/// </summary>
		public XMLOverrideDataElementAttribute() {}
	}
}
