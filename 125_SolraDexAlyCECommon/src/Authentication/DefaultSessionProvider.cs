namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// Session provider di default.<br/>
	/// Utilizzato in generale dai client Standard e Remoting.
	/// </summary>
	public class DefaultSessionProvider : SessionProviderBase<SessionInfo>
	{
		/// <summary>
		/// Metodo di restituzione della sessione.
		/// </summary>
		public override ISession GetNewEmptySessionInstance()
		{
			// Must return a ServerSession or subclass, because CreateSession casts the result to
			// ServerSession.
			return new DefaultSession();
		}
	}
}
