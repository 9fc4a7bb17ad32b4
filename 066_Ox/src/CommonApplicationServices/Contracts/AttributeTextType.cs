using System;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Defines the display properties of an attribute with text.
	/// </summary>
	[Serializable]
	public enum AttributeTextType
	{
		/// <summary>
		/// Text attribute is :
		/// - "single line": is one-line text pad,
		/// - and may contain any character.
		/// </summary>
		SingleLine = 1,
		/// <summary>
		/// The text attribute is :
		/// - "multiple-line": a text may be a longer text, on many lines, 
		/// - and may contain any character.
		/// </summary>
		MultipleLine = 2,
		/// <summary>
		/// Text attribute is :
		/// - "single line imperative": one-line text pad to be filled,
		/// - and may contain any character.
		/// </summary>
		SingleLineRequired = 257,
		/// <summary>
		/// The text attribute is :
		/// - "multiple-line imperative": a text may be a longer text, on many lines, to be filled.
		/// - and may contain any character.
		/// </summary>
		MultipleLineRequired = 258

	}
}
