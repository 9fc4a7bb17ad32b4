using System;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using System.Security.Permissions;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Classe qui sert de socle aux fabriques de contextes de services Web
	/// </summary>
	[Serializable]
	public abstract class AbstractFactoryWSDataContext : 
		AbstractIdentifInstance<Type,IFactoryWSDataContext>,
		IFactoryWSDataContext
	{
		/// <summary>
		/// Hash, text form, equality and ordering all derive from the Id type, so two factories
		/// built for the same type are interchangeable as keys.
		/// </summary>
		override protected sealed int DoGetHashCode ()
		{
			return this.Id.GetHashCode();
		}
		
		override protected sealed string DoToString ()
		{
			return this.Id.ToString();
		}
		
		override protected sealed bool DoEquals (Type other)
		{
			return this.Id.Equals(other);
		}
		
		/// <summary>
		/// Orders by full type name; a null other throws a NullReferenceException here.
		/// </summary>
		override protected sealed int DoCompareTo (Type other)
		{
			return this.Id.FullName.CompareTo(other.FullName);
		}
		
		/// <summary>
		/// Vérification de l'identité passé en paramètre, lève une exception si besoin
		/// </summary>
		/// <param name="identity">
		/// An identity <see cref="IWSIdentity"/> Identité du service web.
		/// </param>
		protected virtual void CheckIdentity(IWSIdentity identity)
		{
			if (identity == null) {
				throw new OxArgumentNullException("identity");
			}
			if (PRISATRORemotingServicesHelper.IsProxy(identity)) {
				throw new OxSecurityException("remote identity");
			}
		}
		
		/// <summary>
		/// Impémentation de la création de contexte du web service
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		protected abstract IWSDataContext InnerNewWSDataContext(IWSIdentity identity);
		
		/// <summary>
		/// Méthode qui permet de créer des contextes de services web non définis
		/// dans l'instance concrète de cette factory
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		protected abstract IWSDataContext InnerNewWSDataContextArgs(IWSIdentity identity, object[] args);
		
		/// <summary>
		/// Constructeur de la fabrique de contexte de services web
		/// </summary>
		/// <param name="typeOfWSData">
		/// A <see cref="Type"/>
		/// </param>
		[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
		protected AbstractFactoryWSDataContext(Type typeOfWSData) : base(typeOfWSData)
		{}
		
		#region IFactoryWSDataContext Membres
		
		/// <summary>
		/// Méthodes permettant de créer un nouveau contexte de manière centralisée dans les classes héritées
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		public IWSDataContext NewWSDataContext (IWSIdentity identity)
		{
			// Any failure in the subclass is rewrapped with the overridden method's name, so
			// callers see OxOverrideTypeException whatever the subclass threw. CheckIdentity is
			// called first, outside the wrapping.
			this.CheckIdentity(identity);
			try {
				return this.InnerNewWSDataContext(identity);
			} catch (Exception e) {
				throw new OxOverrideTypeException("InnerNewWSDataContext : " + e.Message, e);
			}
		}
		
		/// <summary>
		/// Méthodes permettant de créer un nouveau contexte de manière centralisée dans les classes héritées
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="args">
		/// Paramètres transmis au service via la <see cref="IWSDataContext"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		public IWSDataContext NewWSDataContext (IWSIdentity identity, object[] args)
		{
			// Same wrapping as the single-argument form; args goes to the subclass unchanged,
			// including null.
			this.CheckIdentity(identity);
			try {
				return this.InnerNewWSDataContextArgs(identity, args);
			} catch (Exception e) {
				throw new OxOverrideTypeException("InnerNewWSDataContextArgs : " + e.Message, e);
			}
		}
		
		#endregion
	}
}
