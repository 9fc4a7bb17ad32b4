using System;
using Ox.Framework.Sys.Interfaces;
using System.Xml.Serialization;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Description of WSDataContextExtended.
	/// </summary>
	[
		Serializable
	]
	public abstract class AbstractWSDataContextExtended :
		AbstractWSDataContext,
		IWSDataContextExtended
	{
		#region Constructeur
		
			/// <summary>
			/// Constructeur de la cl asse
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/> Identifiant associé
			/// </param>
			/// <param name="key">
			/// A <see cref="Type"/> Identification de ce contexte dans le cache courant
			/// </param>
			protected AbstractWSDataContextExtended (IWSIdentity identity, Type key) :
				base (identity, key)
			{
			}
			
			/// <summary>
			/// Constructeur simplifié de la classe
			/// </summary>
			/// <param name="identity">
			/// A <see cref="IWSIdentity"/> associe le contexte de services web à une identité
			/// </param>
			protected AbstractWSDataContextExtended (IWSIdentity identity) :
				base(identity)
			{}
		
		#endregion 
		#region Méthodes héritées de AbstractWSDataContext

			#region implémentation des méthodes de synchronisation du cache
			
			/// <summary>
			/// Rafraichissement complet du contexte
			/// </summary>
			sealed override public void Refresh ()
			{
				// Refreshes every context of this identity in the owning cache, not just this one,
				// and passes the cache's identity check.
				this.WSIdentityContextCache.RefreshAll(this.Identity);
			}
			
			/// <summary>
			/// Élément de synchronisation de ce contexte
			/// </summary>
			sealed override public object SyncRoot 
			{
				get { return this.WSIdentityContextCache.SyncRoot; }
			}
			
			/// <summary>
			/// Précise si l'instance courante est synchronisée ou pas
			/// </summary>
			sealed override public bool IsSynchronized 
			{
				get { return this.WSIdentityContextCache.IsSynchronized; }
			}

			#endregion
		#endregion

		#region Membres spécifiques
			/// <summary>
			/// Cache dans lequel est inclus ce contexte
			/// </summary>
			abstract public IWSIdentityContextCache WSIdentityContextCache 
			{get;}
		#endregion
	}
}
