using System;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Defines , in attributes, the assemblies to be used
	/// containing message types, inheriting from <see cref="OxMessage{TMessageData}"/>
	/// </summary>
	/// <remarks>
	/// <para>
	/// When an attribute is set, <see cref="OxMessagesInit"/> loads the assemblies but will not be initialized.
	/// Defines message is a class by sample :
	/// </para>
	/// <example>
	/// <code>
	/// using System.Collections.Generic;
	/// using System.Text;
	/// using System.Drawing;
	/// using System.Reflection;
	/// 
	/// using Ox.Sys.OxComponentModel;
	/// using Ox.Sys.OxForms;
	/// 
	/// [assembly: OxUsingMessageType("Ox.Sys.OxViewer")]
	/// 
	/// namespace Ox.Sys.OxForms
	/// {
	///		[OxMessageTypeInfo(Constantes.MessageTypeUpDateRibbon,
	///			DispatcherDefined = false,
	///			Description = "State ")]
	///		[OxMessageTypeInfo(Constantes.MessageTypeUpDateRibbonStatus,
	///			DispatcherDefined = false,
	///			Description = "Change state ribbon")]
	///	}
	/// </code>
	/// </example>
	/// <para>
	/// Apply return available default
	/// </para>
	/// </remarks>
	[AttributeUsage(AttributeTargets.Assembly,
		Inherited = false, AllowMultiple = true)]
	public sealed class OxUsingMessageTypeAttribute : OxBaseAttribute
	{
		#region Variables
		/// <summary>
		/// Only the name is stored; loading happens elsewhere. AllowMultiple lets one assembly list
		/// several message assemblies.
		/// </summary>
		private readonly string assemblyName;
		#endregion

		#region Properties
		/// <summary>
		/// Get the assembly name
		/// </summary>
		/// <value>The assembly name</value>
		public string AssemblyName { get { return assemblyName; } }
		#endregion

		/// <summary>
		/// Defines a <see cref="OxUsingMessageTypeAttribute"/> instance with
		/// assemblyName
		/// </summary>
		/// <param name="assemblyName">Target assembly name</param>
		public OxUsingMessageTypeAttribute(string assemblyName)
		{
			this.assemblyName = assemblyName;
		}
	}
}
