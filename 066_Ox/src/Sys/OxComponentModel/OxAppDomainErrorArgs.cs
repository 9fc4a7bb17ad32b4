using System;
using System.Security;
using System.Security.Permissions;
using System.Security.Policy;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Associe un Ox.Sys.JalsaLio.Contracts.IResult avec un type d'exécption levé par l'AppDomain.UnhandledExceptionEventHandler.
	/// </summary>
	[Serializable]
	public sealed class OxAppDomainErrorArgs : OxAgregatResult, IOxAppDomainErrorArgs
	{
		/// <summary>
		/// Initializing the instance.
		/// </summary>
		/// <param name="unhandledException">Expose the object AppDomain.UnhandledExceptionEventHandler.</param>
		/// <param name="isTerminating">The runtime is terminating.</param>
		/// <param name="definitionError"></param>
		public OxAppDomainErrorArgs(bool unhandledException, bool isTerminating, IITCDefinitionError definitionError)
			: this(unhandledException, isTerminating, definitionError.GetResultError())
		{
		}

		/// <summary>
		/// Initializing the instance.
		/// </summary>
		/// <param name="result"></param>
		public OxAppDomainErrorArgs(IResult result)
			: this(false, false, result)
		{
		}

		/// <summary>
		/// Initializing the instance.
		/// </summary>
		/// <param name="unhandledException">Expose the object AppDomain.UnhandledExceptionEventHandler.</param>
		/// <param name="isTerminating">The runtime is terminating.</param>
		/// <param name="result"></param>
		public OxAppDomainErrorArgs(bool unhandledException, bool isTerminating, IResult result)
			: base(result)
		{
			// Both flags are fixed here. The IResult-only constructor sets both to false.
			this.UnhandledException = unhandledException;
			this.IsTerminating = isTerminating;
		}

		/// <summary>
		/// Expose the object AppDomain.UnhandledExceptionEventHandler.
		/// </summary>
		public bool UnhandledException
		{
			get;
			private set;
		}

		/// <summary>
		/// The runtime is terminating.
		/// </summary>
		public bool IsTerminating
		{
			get;
			private set;
		}

		/// <summary>
		/// Keeps both flags and builds a new result from the held one with
		/// ResultServiceHelper.NewResult.
		/// </summary>
		public IOxAppDomainErrorArgs Copy()
		{
			return new OxAppDomainErrorArgs(this.UnhandledException, this.IsTerminating, ResultServiceHelper.NewResult(base.Result));
		}

		/// <summary>
		/// Clone and Copy return the same kind of object.
		/// </summary>
		public object Clone()
		{
			return this.Copy();
		}
	}
}
