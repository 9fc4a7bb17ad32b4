using System;

using SolraDex.AlyCE.Common.Permissions;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// Implementazione base del <i>session provider</i>.
	/// </summary>
	/// <remarks>
	/// <para>Le diverse piattaforme .NET (Win, Web, Mobile) hanno bisogno di meccanismi diversi di creazione delle sessioni.
	/// Questa implementazione di <i>session provider</i> deve essere derivata concretamente per le diverse piattaforme.</para>
	/// <para>Le interfacce differiscono su uno specifico aspetto: l'utilizzo o meno della parola chiave Generics
	/// per la restituzione delle componenti della sessione.</para>
	/// </remarks>	
	public abstract class SessionProviderBase<TSessionInfo> : ISessionProvider 
		where TSessionInfo : ISessionInfo, new()
	{
		#region METODI


		/// <summary>
		/// Ottiene un'istanza vuota di sessione.
		/// </summary>
		/// <remarks>
		/// <para>Seppure la classe SessionProviderBase definisce tutti i metodi da implementare delle piattaforme,
		/// l'istanza di base della sessione è ancora fuori bersaglio. I diversi encapsulamenti obbligano all'utilizzo
		/// di generalizzazioni per la definizione dei metodi virtuali di creazione della sessione.</para>
		/// <para>L'oggetto restituito dovrà, dunque, essere castato a DefaultSession</para>
		/// </remarks>
		/// <seealso cref="DefaultSession"/>
		public abstract ISession GetNewEmptySessionInstance();

		/// <summary>
		/// Metodo di creazione della sessione.
		/// </summary>
		/// <param name="userAccount">Informazioni sull'utente.</param>
		/// <param name="userConfiguration">Informazioni sulla configurazione utente.</param>
		/// <returns>L'oggetto di sessione.</returns>
		public virtual ISession CreateSession(IUserAccount userAccount, IUserConfiguration userConfiguration)
		{
			// Shorthand for the overload with autoSave set to true.
			return CreateSession(userAccount, userConfiguration, autoSave: true);
		}

		/// <summary>
		/// Metodo di creazione della sessione.
		/// </summary>
		/// <param name="userAccount">Informazioni sull'utente.</param>
		/// <param name="userConfiguration">Informazioni sulla configurazione utente.</param>
		/// <param name="autoSave">Indica se salvare o meno la sessione, successivamente alla sua creazione.</param>
		/// <returns>L'oggetto di sessione.</returns>
		public ISession CreateSession(IUserAccount userAccount, IUserConfiguration userConfiguration, bool autoSave)
		{
			// The cast requires GetNewEmptySessionInstance to return a ServerSession or a subclass
			// of it; any other type throws InvalidCastException here.
			ServerSession newSession = (ServerSession)GetNewEmptySessionInstance();
			// The session info is created through the new() constraint on TSessionInfo.
			newSession.SessionInfo = new TSessionInfo();

			
			//Attribuzione delle informazioni di sessione.
			newSession.UserAccount = userAccount;

			// Inizializzo le variabili di configurazione
			if (userConfiguration != null)
				newSession.UserConfiguration = userConfiguration;

			// Attribuisce l'id di sessione all'oggetto
			// Se la configurazione è nulla oppure l'id di sessione è nulla o stringa vuota... 
			// creo un nuovo id di sessione
			if (userConfiguration != null && userConfiguration.IdSession != null && (!String.IsNullOrEmpty(userConfiguration.IdSession.Id)))
				newSession.IdSession = userConfiguration.IdSession;
			else
				newSession.IdSession = new SessionID(Guid.NewGuid().ToString());

			// assegno l'id sessione al contesto....
			newSession.SessionInfo.SessionData.SessionId = newSession.IdSession.Id;

			//Caricamento dei permessi.
			IPermissionsProvider permissionsProvider = new DefaultPermissionsProvider();
			// Read from the session, not from the parameter, so with a null configuration this
			// relies on the session instance supplying a default UserConfiguration.
			string ctx = newSession.UserConfiguration.PermissionsContext;
			newSession.RealPermissions = permissionsProvider.ReadPermissionsByContext(ctx);

			// With autoSave the new session is saved as the current one.
			if (autoSave)
				Session.SetCurrentSession(newSession);
			return newSession;
		}

		/// <summary>
		/// Metodo di creazione di nuova sessione di default (ad uso del Framework in composizioni speciali).
		/// </summary>
		/// <param name="userAccount">Informazioni sull'utente.</param>
		/// <returns>Nuova sessione.</returns>
		public virtual ISession CreateDefaultSession(IUserAccount userAccount)
		{
			// Same as CreateSession with a null configuration and autoSave set to true.
			return CreateDefaultSession(userAccount, autoSave: true);
		}

		/// <summary>
		/// Metodo di creazione di nuova sessione di default (ad uso del Framework in composizioni speciali).
		/// </summary>
		/// <param name="userAccount">Informazioni sull'utente.</param>
		/// <param name="autoSave">Indica se salvare o meno la sessione, successivamente alla sua creazione.</param>
		/// <returns>Nuova sessione.</returns>
		public ISession CreateDefaultSession(IUserAccount userAccount, bool autoSave)
		{
			// A null configuration means the session gets a new GUID id and uses the default
			// configuration's permissions context.
			return CreateSession(userAccount, null, autoSave);
		}

		/// <summary>
		/// Metodo di restituzione della sessione associata al nome utente.
		/// </summary>
		/// <param name="userName">Nome dell'utente.</param>
		/// <returns>La sessione dedicata all'utente.</returns>
		/// <remarks>
		/// Il metodo non dovrebbe mai essere chiamato.
		/// Le implementazioni, in caso d'uso del metodo, dovrebbero derivarlo nella versione per la piattaforma di competenza.
		/// </remarks>
		/// <seealso cref="SessionProviderBase&lt;TSessionInfo&gt;.GetSessionForUser(string)"/>
		public virtual ISession GetSessionForUser(string userName)
		{
			// Always throws in the base class; only a platform-specific override can support it.
			throw new NotSupportedException("GetSessionForUser non dovrebbe mai essere chiamato!");
		}

		/// <summary>
		/// Aggiorna le informazioni di configurazione per la sessione corrente.
		/// </summary>
		/// <remarks>
		/// <para>Il metodo non dovrebbe mai essere chiamato nell'implementazione base;
		/// le implementazioni che lo richiedono dovrebbero derivarlo.</para>
		/// </remarks>
		/// <seealso cref="SessionProviderBase&lt;TSessionInfo&gt;.GetSessionForUser(string)"/>
		public virtual ISession UpdateSessionConfiguration(ISession session, IUserConfiguration userConfiguration)
		{
			throw new NotSupportedException("UpdateSessionConfiguration non dovrebbe mai essere chiamato!");
		}

		/// <summary>
		/// Metodo di distruzione della sessione.
		/// </summary>
		public virtual void DestroySession(ISession session)
		{
			if (null == session)
				return;

			// Setting the parameter to null afterwards affects only the local copy, not the
			// caller's reference.
			session.Dispose();
			session = null;
		}

		/// <summary>
		/// Metodo di distruzione della sessione corrente.
		/// </summary>
		public virtual void DestroyCurrentSession()
		{
			DestroySession(ServerSession.Current);
		}

		#endregion METODI
	}
}
