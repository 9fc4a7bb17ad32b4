using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using System.Xml.Serialization;
using System.Security.Permissions;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Description of WSDataContext.
	/// </summary>
	[
		Serializable,
		SoapType(IncludeInSchema=false),
		XmlType(IncludeInSchema=false)
	]
	public abstract class AbstractWSDataContext :
		AbstractIdentifInstance<Type,IWSDataContext>,
		IWSDataContext
	{
		#region Attributs membres
		
			/// <summary>
			/// Set once in the constructor and exposed read-only; may be null, because neither
			/// constructor checks it.
			/// </summary>
			private IWSIdentity _Identity;
		
		#endregion
		
		#region Constructeur
		
			/// <summary>
			/// Constructeur de la classe
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/>
			/// </param>
			/// <param name="key">
			/// A <see cref="Type"/>
			/// </param>
			protected AbstractWSDataContext(IWSIdentity identity, Type key) :
				base (key)
			{
				this._Identity = identity;
			}
	
			/// <summary>
			/// Constructeur simplifié de la classe
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/>
			/// </param>
			protected AbstractWSDataContext(IWSIdentity identity)
			{
				this.SetId(this.GetType());
				this._Identity = identity;
			}
		
		#endregion
		
		#region Méthodes héritées
		
			#region Elements de gestion de l'identité

			/// <summary>
			/// Identité associé au contexte
			/// </summary>
			public IWSIdentity Identity 
			{
				[ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
				get { return this._Identity; }
			}

			#endregion
			#region Gestion du comportement commun

			/// <summary>
			/// Hash and text form are sealed on the Id type, so a context's cache key stays stable
			/// across subclasses.
			/// </summary>
			override protected sealed int DoGetHashCode ()
			{
				return Id.GetHashCode();
			}
			
			override protected sealed string DoToString ()
			{
				return Id.ToString();
			}
			
			/// <summary>
			/// Equality and ordering stay overridable, unlike hash and text; an override must keep
			/// agreement with the Id-based hash.
			/// </summary>
			override protected bool DoEquals (Type other)
			{
				return this.Id.Equals(other);
			}
			
			override protected int DoCompareTo (Type other)
			{
				return this.Id.FullName.CompareTo(other.FullName);
			}

			#endregion
			#region Rafraichissement du contexte

			/// <summary>
			/// Mise à jour des informations de ce contexte
			/// </summary>
			abstract public void Refresh();
			
			#endregion
		#endregion
		
		#region Implémentations spécifiques
		
			#region Synchronisation
			
			/// <summary>
			/// Donne l'élément de synchronisation de l'objet
			/// </summary>
			abstract public object SyncRoot 
			{get;}
			
			/// <summary>
			/// Précise si l'instance courante est synchronisée ou pas
			/// </summary>
			abstract public bool IsSynchronized 
			{get;}
			#endregion

		#endregion
	}
}
