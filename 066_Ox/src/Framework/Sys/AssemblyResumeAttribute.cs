/*
 * Assembly-level attribute, at most one per assembly, carrying one text that the public
 * constructor stores and the read-only Resume property returns; derived classes can read or
 * replace it through ResumeValue, and the protected constructor leaves it null.
 */
#region Using Directives
using System;
#endregion

namespace Ox.Framework.Sys
{
	#region AssemblyResumeAttribute
	/// <summary>
	/// Cstr : Constructor and Properties
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=false)]
	public class AssemblyResumeAttribute: PRISATROBaseAttribute
	{
		private String _Resume;

		#region AssemblyResumeAttribute Cstr
		protected AssemblyResumeAttribute()
		{
		}

		public AssemblyResumeAttribute(String in_Resume):this()
		{
			_Resume = in_Resume;
		}
		#endregion

		#region Properties
		protected String ResumeValue
		{
			get{return _Resume;}
			set{_Resume = value;}
		}

		public virtual String Resume
		{
			get{return _Resume;}
		}

		#endregion
	}
	#endregion

}
