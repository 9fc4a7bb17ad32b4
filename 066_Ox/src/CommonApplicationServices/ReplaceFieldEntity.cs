/*
 * A sealed, XML-serializable name and value pair with no validation and an internal constructor.
 */
using System;
using System.ComponentModel;
using Ox.CommonApplicationServices.Contracts;
using System.Xml.Serialization;
using Ox.Sys;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
	[Serializable()]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[XmlRoot("ReplaceField")]
	public sealed class ReplaceFieldEntity : OxObject, IReplaceFieldEntity
	{
		#region IReplaceFieldEntity Members

		string name;
		public string Name
		{
			get { return name; }
			set { name = value; }
		}

        /// <summary>
        /// The field has the same name as the setter's implicit value parameter, so the accessors
        /// must use this.value to reach the field.
        /// </summary>
        string value;
		public string Value
		{
			get { return this.value; }
			set { this.value = value; }
		}
		#endregion

		#region Constructor
		internal ReplaceFieldEntity()
		{

		}
		#endregion
	}
}
