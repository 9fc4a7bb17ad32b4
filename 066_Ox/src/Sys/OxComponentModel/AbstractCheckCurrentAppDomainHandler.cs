/*
 * Implements the AppDomain handler protocol. Initialize asks the subclass to initialize and check
 * the domain, and turns an error result into an OxTechnicalException. Finalize runs the subclass
 * teardown and wraps any failure in OxOverrideMethodAppDomainHandlerException. Helper methods find
 * the sender's identity and read the owner entry assembly's file version or assembly version.
 */
using System;
using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using System.Runtime;
using System.Runtime.CompilerServices;
using OxL = Ox.Framework.Sys.Utils.OxLogger;
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Expose une remplacement de base appplicable lors d'un appel IOxAppDomainHandler.Initialize(sender).
	/// </summary>
	[Serializable()]
	public abstract class AbstractCheckCurrentAppDomainHandler : OxObject, IOxAppDomainHandler
	{
		protected abstract void DoFinalize(object sender);
		protected abstract IResult DoInitializeAndCheckAppDomain(object sender);

		protected virtual string BuildMessage(object sender, IResult result)
		{
			return result.ErrorDetails;
		}

		protected virtual Exception GetInnerException(object sender, IResult result)
		{
			// A result without an Error yields no inner exception. Otherwise the Error goes
			// through WrapExceptionToSerialize(true).
			if (result.Error == null)
				return null;
			return result.Error.WrapExceptionToSerialize(true);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		protected virtual void ThrowError(object sender, IResult result)
		{
			// The message and the inner exception both come from virtual hooks, so a subclass can
			// reshape the error without overriding the throw.
			string message = this.BuildMessage(sender, result);
			Exception innerException = this.GetInnerException(sender, result);
			throw new OxTechnicalException(message, innerException);
		}

		protected Version GetFileVersionOwner(object sender)
		{
			IOxIdentityAppDomain identity = this.GetIdentity(sender);
			if (identity != null && identity.Owner != null)
			{
				// CodeBase is a URI, and LocalPath turns it into a file path. The file version
				// read from that path is parsed into a Version. Null is returned when there is no
				// identity, no owner, or the path is blank.
				Uri uriAssembly = new Uri(identity.Owner.EntryAssemblyName.CodeBase);
				string path = uriAssembly.LocalPath;
				if (!STRUtils.IsNullOrEmptyOrWhiteSpace(path))
				{
					return new Version(FilesUtils.GetFileVersion(path));
				}
			}
			return null;
		}

		protected Version GetAssemblyVersionOwner(object sender)
		{
			IOxIdentityAppDomain identity = this.GetIdentity(sender);
			if (identity != null && identity.Owner != null)
			{
				return identity.Owner.EntryAssemblyName.Version;
			}
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		protected virtual void InnerCheckAppDomain(object sender)
		{
			// A successful result is released through ClassUtils.FreeAndNull. An error result is
			// handed to ThrowError instead.
			IResult result = this.DoInitializeAndCheckAppDomain(sender);
			if (result.IsError)
			{
				this.ThrowError(sender, result);
			}
			else
			{
				ClassUtils.FreeAndNull(ref result);
			}
		}

		protected virtual IOxIdentityAppDomain GetIdentity(object sender)
		{
			// A sender that is an IOxAppDomainContext supplies its own identity. Any other sender,
			// including null, falls back to the current domain's identity.
			if (sender is IOxAppDomainContext)
				return ((IOxAppDomainContext)sender).IdentityAppDomain;
			else
				return OxAppDomainManager.CurrentIdentity;
		}

		#region IOxAppDomainHandler Members

		[MethodImpl(MethodImplOptions.NoInlining)]
		public void Initialize(object sender)
		{
			this.InnerCheckAppDomain(sender);
		}

		public void Finalize(object sender)
		{
			try
			{
				this.DoFinalize(sender);
			}
			catch (Exception xcp)
			{
				// Any exception from DoFinalize is rethrown with the handler's full type name put
				// before the message.
				throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName + ": " + xcp.Message, xcp.FindInnerException());
			}
		}
		#endregion
	}
}
