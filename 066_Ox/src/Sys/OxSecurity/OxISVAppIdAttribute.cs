/*
 * Marks an assembly, once and without inheritance, with the AppId that BuildAppIdProvider reads;
 * the constructor stores the trimmed text and rejects null or blank input.
 */
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Description of OxISVAppIdAttribute.
	/// </summary>
	[
		AttributeUsage
		(
			AttributeTargets.Assembly,
			AllowMultiple=false,
			Inherited=false
		)
	]
	public sealed class OxISVAppIdAttribute :
		OxBaseAttribute
	{
		public OxISVAppIdAttribute(string appId)
		{
			// Trimming comes before the emptiness check, so "  abc " is stored as "abc" while "
			// " is rejected.
			this.appId = STRUtils.Trim(appId);
			if(STRUtils.IsNullOrEmpty(this.appId))
			{
				throw new OxArgumentException("appId is Empty");
			}
		}
		
		private readonly string appId;
		public string AppId
		{
			get
			{
				return this.appId;
			}
		}
	}
}
