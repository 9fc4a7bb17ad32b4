/*
 * Marks an enum with the provider that supplies its descriptions, given as a type name or a Type,
 * and hands it to the base class; the only added behaviour is building a description-specific
 * exception for an invalid provider.
 */
using System;
using Ox.Framework.Sys.Utils.Exceptions.Attributes;

namespace Ox.Framework.Sys.Utils
{
	/// <summary>
	/// Provide the description of an enumeration.
	/// </summary>
	[AttributeUsage(AttributeTargets.Enum, AllowMultiple = false, Inherited = false)]
	public sealed class EnumProviderDescriptionAttribute : AbstratEnumProviderAttribute
	{
		#region Constructor
		public EnumProviderDescriptionAttribute(string in_FullNameType)
			: base(in_FullNameType) { }
		/// <summary>
		/// The case flag is passed to the base unchanged.
		/// </summary>
		public EnumProviderDescriptionAttribute(string in_FullNameType, bool in_IgnoreCase)
			: base(in_FullNameType, in_IgnoreCase) { }
		public EnumProviderDescriptionAttribute(Type in_TypeProvider)
			: base(in_TypeProvider) { }
		#endregion
		#region Overrider protected function
		/// <summary>
		/// Creates and returns the exception without throwing it.
		/// </summary>
		protected internal override Exception ExceptionInvalideProvider(string in_Message)
		{
			return (new InvalideTypeEnumProviderDescriptionAttributeException(in_Message));
		}
		#endregion
	}
}
