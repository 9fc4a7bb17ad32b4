using System;
using System.Collections;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Classe qui sert de socle aux fabriques de contextes de services Web
	/// </summary>
	[
		Serializable()
	]
	public abstract class AbstractFactoryWSDataContextExtended :
		OxObject,
		IFactoryWSDataContextExtended,
		IITCSyncClasse
	{
		#region Membres
		
			/// <summary>
			/// Keyed by factory Id, the Type the factory serves; holds at most one factory per
			/// type.
			/// </summary>
			private Hashtable factories;
		
		#endregion
		
		#region Constructeur
		
			/// <summary>
			/// Constructeur par défaut de la classe
			/// </summary>
			protected AbstractFactoryWSDataContextExtended() : base ()
			{
				this.factories = new Hashtable();
			}
		
		#endregion
		
		#region Méthodes héritées
		
			/// <summary>
			/// The factories are disposed before the base dispose; the finally keeps base cleanup
			/// running even if a factory fails to dispose.
			/// </summary>
			override protected void ExpliciteDispose()
			{
				try {
					this.InnerClear();
				} finally {
					base.ExpliciteDispose();
				}
			}
		
		#endregion
		
		#region Gestion des factories de contextes
		
			[
				MethodImpl(MethodImplOptions.Synchronized),
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			protected void InnerAddFactory(IFactoryWSDataContext factory)
			{
				// The indexer assignment replaces any factory already registered for the same Id
				// without disposing it.
				this.factories[factory.Id] = factory;
			}
		
			[
				MethodImpl(MethodImplOptions.Synchronized),
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			protected void InnerRemoveFactory(Type key)
			{
				// An unknown key yields null from the lookup, and factory.Id then throws a
				// NullReferenceException.
				IFactoryWSDataContext factory =
					this.InnerGetFactoryWSDataContext(key);
				this.factories.Remove(factory.Id);
				// Removes the entry and then disposes the factory, so the caller must not keep
				// using it.
				ClassUtils.FreeAndNull<IFactoryWSDataContext>(ref factory);
			}
		
			[
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			protected IFactoryWSDataContext InnerGetFactoryWSDataContext(Type key)
			{
				// Not synchronized itself; returns null for an unknown key.
				return (IFactoryWSDataContext)this.factories[key];
			}
		                                       
			[
				MethodImpl(MethodImplOptions.Synchronized),
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			protected IFactoryWSDataContext InnerExtractFactoryWSDataContext(Type key)
			{
				IFactoryWSDataContext result =
					this.InnerGetFactoryWSDataContext(key);
				this.factories.Remove(result.Id);
				return result;
			}
			
			[
				MethodImpl(MethodImplOptions.Synchronized),
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			protected void InnerClear()
			{
				// Every stored factory is disposed before the table is emptied.
				CollectionUtils.DisposeAll(this.factories.Values);
				this.factories.Clear();
			}
		
		#endregion
		#region Actions en surcharges pour les classes héritées
		
			/// <summary>
			/// Vérification de l'identité passé en paramètre, lève une exception si besoin
			/// </summary>
			protected virtual void CheckIdentity(IWSIdentity identity)
			{
				if(identity == null)
				{
					throw new OxArgumentNullException("identity");
				}
				if(PRISATRORemotingServicesHelper.IsProxy(identity))
				{
					throw new OxSecurityException("remote identity");
				}
			}
		
			/// <summary>
			/// Méthodes à surcharger pour définir les méthodes utilisées par les classes héritées
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/>
			/// </param>
			/// <returns>
			/// A <see cref="IWSDataContextExtended"/>
			/// </returns>
			protected abstract IWSDataContextExtended InnerNewWSDataContextExtended(IWSIdentity identity);

		#endregion
		
		#region IFactoryWSDataContextExtended Membres
		
			/// <summary>
			/// Méthodes permettant de créer un nouveau contexte de manière centralisée dans les classes héritées
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/>
			/// </param>
			/// <returns>
			/// A <see cref="IWSDataContext"/>
			/// </returns>
			[
				ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
			]
			public IWSDataContextExtended NewWSDataContextExtended (IWSIdentity identity)
			{
				// The identity is validated before the subclass runs, so a null or proxy identity
				// raises its own exception rather than the OxOverrideTypeException wrapper.
				this.CheckIdentity(identity);
				try
				{
					return this.InnerNewWSDataContextExtended(identity);
				}
				catch(Exception e)
				{
					throw new OxOverrideTypeException("InnerNewWSDataContextExtended : " + e.Message, e);
				}
			}
			
			/// <summary>
			/// Retourne une fabrique identifée à une clé
			/// </summary>
			/// <param name="key">
			/// Identifiant de la fabrique
			/// </param>
			/// <returns>
			/// La fabrique de contextes
			/// </returns>
			public IFactoryWSDataContext GetFactoryWSDataContext(Type key)
			{
				return this.InnerGetFactoryWSDataContext(key);
			}		
			
			/// <summary>
			/// Méthode qui permet de créer des contextes de services web non définis
			/// dans l'instance concrète de cette factory
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/>
			/// </param>
			/// <param name="key">
			/// A <see cref="IFactoryWSDataContext"/>
			/// </param>
			/// <returns>
			/// A <see cref="IWSDataContext"/>
			/// </returns>
			[MethodImpl(MethodImplOptions.Synchronized)]
			public IWSDataContext NewWSDataContext(IWSIdentity identity, Type key)
			{
				// An unknown key gives a null factory; the call below then throws a
				// NullReferenceException, which the general catch turns into OxTechnicalException
				// with that message.
				IFactoryWSDataContext factory =
					this.InnerGetFactoryWSDataContext(key);
				try
				{
					return factory.NewWSDataContext(identity);
				}
				catch(ArgumentNullException e)
				{
					// Only an ArgumentNullException from the factory is reported as "Not found"
					// with the type name.
					throw new OxTechnicalException("Not found " + key.FullName, e);
				}
				catch(Exception e)
				{
					throw new OxTechnicalException(e.Message, e);
				}
					
			}

		#endregion

		#region IITCSyncClasse Membres
		
		public object SyncRoot 
		{
			// Exposes the Hashtable's own sync root, while the Synchronized methods lock on this
			// instance, so the two are different locks.
			get { return this.factories.SyncRoot; }
		}

		public bool IsSynchronized 
		{
			get { return true; }
		}
		
		/// <summary>
		/// Méthode qui permet de créer des contextes de services web non définis
		/// dans l'instance concrète de cette factory
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="key">
		/// A <see cref="IFactoryWSDataContext"/>
		/// </param>
		/// <param name="args">
		/// Paramètres transmis au service via le <see cref="IWSDataContext"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		[MethodImpl(MethodImplOptions.Synchronized)]
		public IWSDataContext NewWSDataContext(IWSIdentity identity, Type key, object[] args)
		{
			// Same lookup and exception mapping as the overload without args.
			IFactoryWSDataContext factory =
				this.InnerGetFactoryWSDataContext(key);
			try
			{
				return factory.NewWSDataContext(identity, args);
			}
			catch(ArgumentNullException e)
			{
				throw new OxTechnicalException("Not found " + key.FullName, e);
			}
			catch(Exception e)
			{
				throw new OxTechnicalException(e.Message, e);
			}
		}
		#endregion
	}
}
