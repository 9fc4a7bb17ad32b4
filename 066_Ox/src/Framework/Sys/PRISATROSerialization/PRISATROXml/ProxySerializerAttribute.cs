namespace Ox.Framework.Sys.PRISATROSerialization.PRISATROXml
{
	/// <summary>
	/// Summary description for ProxySerializerAttribute.
	/// </summary>
	public sealed class ProxySerializerAttribute
	{
		/// <summary>
		/// Holds no state and takes no arguments.
		/// </summary>
		public ProxySerializerAttribute()
		{
		}
	}
}
