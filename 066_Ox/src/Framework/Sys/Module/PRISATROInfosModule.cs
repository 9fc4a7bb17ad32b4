using System;
using System.Reflection;

using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Framework.Sys.Module
{
	/// <summary>
	/// Actual implementation of <see cref="IITCInfosModule"/>.
	/// </summary>
	[Serializable]
	[System.Diagnostics.DebuggerDisplay("InfosAssembly = {InfosAssembly.FullNameAssembly}; DllType = {DllType}")]
	public sealed class PRISATROInfosModule : AbstractIdentifInstance<Guid, IITCInfosModule>, IITCInfosModule
	{
		#region "Variables"

		private Assembly dllModule;
		private PRISATROInfosAssembly _InfosAssembly;
		private PRISATRODllType dllType;

		#endregion
		
		#region "Constructors"
		
		/// <summary>
		/// Returns default module info
		/// </summary>
		/// <param name="assembly">Assembly with informations used to create </param>
		/// <param name="id">Id that replace id from assembly</param>
		/// <returns>new default info of module.</returns>
		public static PRISATROInfosModule DefaultInfosModule(Assembly assembly, Guid id)
		{
			// An empty id here makes the constructor take the assembly's own Guid.
			return new PRISATROInfosModule(id, PRISATRODllType.Unknow, assembly);
		}

		/// <summary>
		/// Returns default module info.
		/// </summary>
		/// <param name="assembly">assembly with informations used to create</param>
		/// <returns>new default info of module.</returns>
		public static PRISATROInfosModule DefaultInfosModule(Assembly assembly)
		{
			return DefaultInfosModule(assembly, Guid.Empty);
		}

		#endregion

		#region "Properties"

		public PRISATRODllType DllType
		{
			get { return dllType;}
		}

		public PRISATROInfosAssembly InfosAssembly
		{
			get { return _InfosAssembly; }
		}

		public Assembly Module
		{
			get { return this.dllModule; }
		}

		public Boolean IsModuleUser
		{
			get { return DllType == PRISATRODllType.User; }
		}
		#endregion

		#region "Constructors"

		/// <summary>
		/// Creates a new instance.
		/// </summary>
		/// <param name="guid">Id</param>
		/// <param name="dllType">Type de dll</param>
		/// <param name="assembly">Assembly of managed code library</param>
		/// <exception cref="PRISATROArgNullException">Not Assigned</exception>
		/// <exception cref="PRISATROArgumentException"><b>guid</b> not setted into either parameter <b>guid</b> or <see cref="PRISATROInfosAssembly.Id"/>.</exception>
		public PRISATROInfosModule(Guid guid, PRISATRODllType dllType, Assembly assembly)
		{
			if(assembly == null) throw new PRISATROArgNullException("assembly");

			_InfosAssembly = new PRISATROInfosAssembly (assembly);

			// An empty guid falls back to the assembly id; if that is also empty, construction
			// fails, so a module never has an empty id.
			if (guid == Guid.Empty)
			{
				if (_InfosAssembly.Id == Guid.Empty) throw new PRISATROArgumentException("guid not defined");
				SetId(_InfosAssembly.Id); //fixe l'id du module avec l'id de l'assembly !!! Ce qui fix l'id du module au même que celui de l'id de l'assembly.
			}
			else
			{
				SetId(guid);
			}

			this.dllModule = assembly;
			this.dllType = dllType;
		}
		#endregion

		#region Methodes Internes Redefinies: AbstractIdentifInstance

		protected sealed override Boolean ExtendSupportedType(object obj)
		{
			// Restricting to IITCInfosAssembly lets comparison and equality be delegated to the
			// assembly info.
			return (obj is IITCInfosAssembly); //garantit la bonne marche de ExtendCompareTo et ExtendEquals
		}
		protected sealed override int ExtendCompareTo(object obj)
		{
			return _InfosAssembly.CompareTo(obj);
		}
		protected sealed override Boolean ExtendEquals(object obj)
		{
			return _InfosAssembly.Equals(obj);
		}
		protected sealed override int DoGetHashCode()
		{
			return this.Id.GetHashCode();
		}
		/// <summary>
		/// Shows the id, unlike the assembly info, which shows its full name.
		/// </summary>
		protected sealed override string DoToString()
		{
			return this.Id.ToString();
		}
		protected sealed override bool DoEquals(Guid other)
		{
			return this.Id.Equals(other);
		}

		protected sealed override int DoCompareTo(Guid other)
		{
			return this.Id.CompareTo(other);
		}

		#endregion	

		#region IITCInfosModule Membres

		IITCInfosAssembly IITCInfosModule.InfosAssembly
		{
			get { return _InfosAssembly; }
		}

		#endregion
	}
}
