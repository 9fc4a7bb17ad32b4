using System;

namespace Ox.CommonApplicationServices.Contracts
{
	/// <summary>
	/// Method to use to create an attribute code in some Ox application.
	/// </summary>
	[Serializable]
	public enum AttributeCodeMethod : byte
	{
        /// <summary>
        /// concatenate all attributes value to generate an unique value to put in the code field.
        /// </summary>
		Concatenate = 0,
        /// <summary>
        /// replace the value of the defined field code with the attribute value.
        /// </summary>
		Replace = 1
	}
}
