namespace WebApi.Shared {
    /// <summary>
    /// Possibili livelli del Log
    /// </summary>
    public enum LogLevel : int
	{
		/// <summary>
		/// The values are ordered by severity, from 0 (Trace) to 5 (Fatal).
		/// </summary>
		Trace = 0,
		Debug = 1,
		Info = 2,
		Warn = 3,
		Error = 4,
		Fatal = 5
	}
}
