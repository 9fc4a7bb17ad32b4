using System;
using System.Security.Permissions;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Classe des caches de contextes de services web contenus par identité détenue
	/// </summary>
	[Serializable()]
	public abstract class AbstractWSIdentityContextCache :
		OxObject,
		IWSIdentityContextCache
	{
		private IWSIdentity identity;
	
		private CheckIdentityHandler checkIdentity;
		private CheckDataContextHandler checkDataContext;
		
		/// <summary>
		/// The check strategy is chosen once in the constructor, because CheckIdentity() is called
		/// there, before any subclass constructor body has run.
		/// </summary>
		private delegate void CheckDataContextHandler(AbstractWSIdentityContextCache sender, IWSDataContext dataContext);	
		private delegate void CheckIdentityHandler(AbstractWSIdentityContextCache sender, IWSIdentity identity);
		
		#region Constructeur
		
		private static void InnerNoCheckIdentity(AbstractWSIdentityContextCache sender, IWSIdentity identity)
		{
		}
		
		/// <summary>
		/// Checks reference identity, not Equals: only the exact identity object given to the
		/// constructor passes.
		/// </summary>
		private static void InnerCheckIdentity(AbstractWSIdentityContextCache sender, IWSIdentity identity)
		{
			if(identity == null)
			{
				throw new OxArgumentNullException(sender.GetType().FullName + " : identity");
			}
			if(!object.ReferenceEquals(identity, sender.Identity))
			{
				throw new OxSecurityException(sender.GetType().FullName + " : Not autorized");
			}
		} 
		
		/// <summary>
		/// Even with identity checking off, a null data context is still rejected.
		/// </summary>
		private static void InnerNoCheckDataContext(AbstractWSIdentityContextCache sender, IWSDataContext dataContext)
		{
			if(dataContext == null)
			{
				throw new OxArgumentNullException(sender.GetType().FullName + " : dataContext");
			}
		} 
		
		private static void InnerCheckDataContext(AbstractWSIdentityContextCache sender, IWSDataContext dataContext)
		{
			InnerNoCheckDataContext(sender, dataContext);
			// Validates the identity carried by the context, so a context belonging to another
			// identity cannot be added, freed or extracted.
			InnerCheckIdentity(sender, dataContext.Identity);
		} 
		/// <summary>
		/// Constructeur de la classe
		/// </summary>
		protected AbstractWSIdentityContextCache (IWSIdentity currentIdentity)
		{
			this.identity = currentIdentity;
			// A virtual call from the constructor: an override must not depend on subclass fields,
			// which are not yet initialized here.
			if(this.CheckIdentity())
			{
				this.checkDataContext = new CheckDataContextHandler(InnerCheckDataContext);
				this.checkIdentity = new CheckIdentityHandler(InnerCheckIdentity); 
			}
			else
			{
				this.checkDataContext = new CheckDataContextHandler(InnerNoCheckDataContext);
				this.checkIdentity = new CheckIdentityHandler(InnerNoCheckIdentity);
			}
		}
		#endregion
		#region Implementations concrètes protected
		
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		override protected void ExpliciteDispose()
		{
			try
			{
				// Uses the cache's own identity, so the check passes when checking is on; base
				// dispose runs even if freeing fails.
				this.FreeAll(this.identity);
			}
			finally
			{
				base.ExpliciteDispose();
			}
		}

		#endregion

		#region Identification

		/// <summary>
		/// Identité associé au cache
		/// </summary>
		protected IWSIdentity Identity
		{
			[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
			get { return this.identity; }
		}
		
		private void DoCheckIdentity(IWSIdentity identity)
		{
			// The built-in check runs before the OnCheckIdentity hook, so the hook only sees
			// identities that already passed it.
			this.checkIdentity(this, identity);
			OnCheckIdentity(identity);
		}		
		
		private void DoCheckDataContext(IWSDataContext dataContext)
		{
			this.checkDataContext(this, dataContext);
			this.OnCheckDataContext(dataContext);
		}
		
		/// <summary>
		/// Précise si l'on vérifie l'identité lors de la récupération d'éléments
		/// du cache
		/// </summary>
		/// <returns>
		/// si vrai alors faire la vérification
		/// </returns>
		protected virtual bool CheckIdentity()
		{
			return true;
		}
		
		/// <summary>
		/// Vérification spécifique sur un contexte de services web
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		protected virtual void OnCheckDataContext (IWSDataContext dataContext)
		{
			// By default the context's identity also goes through the identity hook; an override
			// that skips base loses that.
			OnCheckIdentity(dataContext.Identity);
		}
		
		/// <summary>
		/// Vérification spécifique sur un contexte de services web
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		protected virtual void OnCheckIdentity (IWSIdentity identity)
		{
		}
		#endregion		
		#region Implémentatin de méthodes de l'interface IWSDataContextCache
		#region Ajout

		/// <summary>
		/// Ajout d'un contexte de services web dans le cache
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		public void AddDataContext(IWSDataContext dataContext)
		{
			this.DoCheckDataContext(dataContext);
			this.InnerAddDataContext(dataContext);
		}
		
		/// <summary>
		/// Action de base pour l'ajout d'un contexte de services web au cache
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerAddDataContext(IWSDataContext dataContext);

		#endregion
		
		#region Supression
		/// <summary>
		/// Méthuie permettant de supprimer un contexte de services web
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		public void FreeDataContext(IWSDataContext dataContext)
		{
			this.DoCheckDataContext(dataContext);
			this.InnerFreeDataContext(dataContext);
		}

		/// <summary>
		/// Action de bas pour la suppression d'un contexte de services web du cache
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerFreeDataContext(IWSDataContext dataContext);

		#endregion
		
		#region Extrations
		/// <summary>
		/// Méthode permettant d'extraire un contexte de services web du cache
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		public void Extract(IWSDataContext dataContext)
		{
			this.DoCheckDataContext(dataContext);
			this.InnerExtract(dataContext);
		}

		/// <summary>
		/// Action de base pour l'extraction d'un contexte de services web du cache
		/// </summary>
		/// <param name="dataContext">
		/// A <see cref="IWSDataContext"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerExtract(IWSDataContext dataContext);

		#endregion
		#region Suppressions

		/// <summary>
		/// Méthode permettant de supprimmer un contexte de services web du cache
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		public void FreeDataContext(IWSIdentity identity, Type typeOfContext)
		{
			this.DoCheckIdentity(identity);
			this.InnerFreeDataContext(identity, typeOfContext);
		}
		
		/// <summary>
		/// Action de bas pour la suppression d'un contexte de services web du cache
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerFreeDataContext(IWSIdentity identity, Type typeOfContext);
		
		#endregion
		#region Rafraichissements
		/// <summary>
		/// Méthode pour le rafraichissement d'un contexte de services web
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		public void Refresh(IWSIdentity identity, Type typeOfContext)
		{
			this.DoCheckIdentity(identity);
			this.InnerRefresh(identity, typeOfContext);
		}
		
		/// <summary>
		/// Action de bas pour le rafraichissement d'un contexte de services web
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerRefresh(IWSIdentity identity, Type typeOfContext);
		#endregion
		
		#region Rafraichissements
		/// <summary>
		/// Méthode pour le rafraichissement de tous les contextes de services web
		/// d'une identité
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		public void RefreshAll(IWSIdentity identity)
		{
			this.DoCheckIdentity(identity);
			this.InnerRefreshAll(identity);
		}
		
		/// <summary>
		/// Action de base pour le rafraichissement de tous les contextes de services web
		/// d'une identité
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerRefreshAll(IWSIdentity identity);
		#endregion
		
		#region Supression
		/// <summary>
		/// Méthode pour la suppression de tous les contextes de services web du cache
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		public void FreeAll(IWSIdentity identity)
		{
			this.DoCheckIdentity(identity);
			this.InnerFreeAll(identity);
		}
		
		/// <summary>
		/// Action de bas pour la suppression de tous les contextes de services web du cache
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract void InnerFreeAll(IWSIdentity identity);

		#endregion
		
		#region Extractions
		/// <summary>
		/// Méthode pour extraire d'un contexte de services web
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		public IWSDataContext Extract(IWSIdentity identity, Type typeOfContext)
		{
			this.DoCheckIdentity(identity);
			return this.InnerExtract(identity, typeOfContext);
		}
		
		/// <summary>
		/// Action de bas pour l'extraction d'un contexte de services web
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract IWSDataContext InnerExtract(IWSIdentity identity, Type typeOfContext);

		#endregion
		
		#region Accesseurs
		/// <summary>
		/// Retoune un accesseur d'identités
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <param name="typeOfContext">
		/// A <see cref="Type"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext"/>
		/// </returns>
		public IWSDataContext GetDataContext(IWSIdentity identity, Type typeOfContext)
		{
			this.DoCheckIdentity(identity);
			return this.InnerGetDataContext(identity, typeOfContext);
		}
		
		/// <summary>
		/// Action de bas de l'accesseur d'identités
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
		protected abstract IWSDataContext InnerGetDataContext(IWSIdentity identity, Type typeOfContext);
		
		/// <summary>
		/// Retoune un accesseur d'identités
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext[]"/>
		/// </returns>
		public IWSDataContext[] GetAllDataContext(IWSIdentity identity)
		{
			this.DoCheckIdentity(identity);
			return this.InnerGetAllDataContext(identity);
		}
		
		/// <summary>
		/// Action de bas de l'accesseur d'identités
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		/// <returns>
		/// A <see cref="IWSDataContext[]"/>
		/// </returns>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract IWSDataContext[] InnerGetAllDataContext(IWSIdentity identity);
						
		#endregion

		#region Contients
		/// <summary>
		/// Action de bas de l'interrogateur d'identités
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		public bool Contains(IWSIdentity identity, Type typeOfdataContext)
		{
			this.DoCheckIdentity(identity);
			return this.InnerContains(identity, typeOfdataContext);
		}
		
		/// <summary>
		/// Action de bas de l'interrogateur d'identités
		/// </summary>
		/// <param name="identity">
		/// A <see cref="IWSIdentity"/>
		/// </param>
		[
			ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)
		]
		protected abstract bool InnerContains(IWSIdentity identity, Type typeOfdataContext);
		
		#endregion
		#endregion
				
		#region Interface IITCSyncClasse
		
		/// <summary>
		/// Objet de synchronisation
		/// </summary>
		public abstract object SyncRoot 
		{get;}

		/// <summary>
		/// Précise si l'objet est synchronisable
		/// </summary>
		public abstract bool IsSynchronized 
		{get;}
		#endregion
	}
}
