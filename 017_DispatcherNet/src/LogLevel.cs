/*
 * Severity levels passed to HostLog's LogAction, from Debug to Error.
 */
namespace Dispatcher.Net
{
	public enum LogLevel
	{
		Debug,
		Info,
		Warn,
		Error
	}
	
}
