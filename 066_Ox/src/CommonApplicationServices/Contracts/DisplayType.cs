using System;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Indication if drop-down or option
	///List requires display.
	/// </summary>
	[Serializable]
	public enum DisplayType
	{
		/// <summary>
		/// Drop-down list display.
		/// </summary>
		DropDownList = 0,
		/// <summary>
		/// Options list display.
		/// </summary>
		OptionsList = 1,
	}
}
