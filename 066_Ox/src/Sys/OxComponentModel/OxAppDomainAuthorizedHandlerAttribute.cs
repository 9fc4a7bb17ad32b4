/*
 * Assembly-level attribute, allowed once and not inherited, that carries a single boolean fixed at
 * construction and exposed read-only through Authorized.
 */
using System;

namespace Ox.Sys.OxComponentModel
{
	[AttributeUsage(AttributeTargets.Assembly, Inherited = false, AllowMultiple = false)]
	public sealed class OxAppDomainAuthorizedHandlerAttribute : OxBaseAttribute
	{
		#region public bool Authorized { get; }

		private readonly bool authorized;

		/// <summary>
		/// Get if Authorized
		/// </summary>
		public bool Authorized
		{
			get { return authorized; }
		}
		#endregion

		public OxAppDomainAuthorizedHandlerAttribute( bool authorized)
		{
			this.authorized = authorized;
		}
	}
}
