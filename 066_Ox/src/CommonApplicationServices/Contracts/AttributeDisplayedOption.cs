using System;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Values =&gt; The attribute can be displayed with a dropdown list or an option list.
	/// </summary>
	[Serializable]
	public enum AttributeDisplayedOption : byte
	{
		/// <summary>
		/// Option should be displayed as a dropdown list.
		/// </summary>
		DropDownList = 0,
		/// <summary>
		/// Option should be displayed as option list.
		/// </summary>
		OptionList = 1
	}
}
