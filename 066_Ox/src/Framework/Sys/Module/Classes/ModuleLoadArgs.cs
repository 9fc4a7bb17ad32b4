namespace Ox.Framework.Sys.Module.Classes
{
	/// <summary>
	/// Description résumée de ModuleLoadArgs.
	/// </summary>
	public class ModuleLoadArgs : PRISATROEventArgs
	{
		/// <summary>
		/// Read-only reference set once at construction; it may be null.
		/// </summary>
		public readonly PRISATROInfosModule ModuleLoad;

		#region Constructors

		/// <summary>
		/// Main constructor.
		/// </summary>
		/// <param name="_ModuleLoad">Information ModuleLoad.</param>
		public ModuleLoadArgs(PRISATROInfosModule _ModuleLoad) 
		{
			ModuleLoad = _ModuleLoad; 
		}
		#endregion
	}
}
