// Written from the callers in this part (the original file is missing): the provider of the
// labels of an enumeration, the counterpart of EnumProviderDescriptionAttribute.
using System;

namespace Ox.Framework.Sys.Utils
{
	/// <summary>
	/// Provide the labels of an enumeration.
	/// </summary>
	[AttributeUsage(AttributeTargets.Enum, AllowMultiple = false, Inherited = false)]
	public sealed class EnumProviderLibelleAttribute : AbstratEnumProviderAttribute
	{
		public EnumProviderLibelleAttribute(string in_FullNameType)
			: base(in_FullNameType) { }
		public EnumProviderLibelleAttribute(string in_FullNameType, bool in_IgnoreCase)
			: base(in_FullNameType, in_IgnoreCase) { }
		public EnumProviderLibelleAttribute(Type in_TypeProvider)
			: base(in_TypeProvider) { }

		protected internal override Exception ExceptionInvalideProvider(string in_Message)
		{
			return new PRISATROAttributeException(in_Message);
		}
	}
}
