using System;

namespace SolraDex.AlyCE.UI.Common.Main
{
	public class ProgramUnhandledExceptionEventArgs
	{
		private readonly Exception _ex;

		public Exception UnhandledException
		{
			get { return _ex; }
		}

		/// <summary>
		/// Inizializza una nuova istanza della classe <see cref="ProgramUnhandledExceptionEventArgs"/>.
		/// </summary>
		protected internal ProgramUnhandledExceptionEventArgs(Exception ex)
		{
			// Null is rejected, so UnhandledException always returns an exception.
			if (ex == null) throw new ArgumentNullException("ex");
			_ex = ex;
		}
	}
}
