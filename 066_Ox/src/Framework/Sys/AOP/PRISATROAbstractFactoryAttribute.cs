using System;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Ressources;

namespace Ox.Framework.Sys.AOP
{
	/// <summary>
	/// Abstract class of Factory.
	/// </summary>
	public abstract class PRISATROAbstractFactoryAttribute : PRISATROBaseAttribute
	{
		#region Constructors
		
		/// <summary>
		/// Constructor from the <see cref="Type"/> of managed instance retruned <see cref="NewInstance"/>.
		/// </summary>
		/// <param name="in_TypeOf"><see cref="Type"/> of instance</param>
		protected PRISATROAbstractFactoryAttribute(Type in_TypeOf)
		{
			if (in_TypeOf == null) 
				throw new NullTypeOfManufacturedInstanceException(SR.TypeUtils_TypeNameIsNull);

			// The type is validated at construction, so an invalid attribute fails as soon as it
			// is built.
			Initialization(in_TypeOf);
		}


		/// <summary>
		/// Constructor à partir du nom du type de 
		/// </summary>
		protected PRISATROAbstractFactoryAttribute(String fullNameType, Boolean in_IgnoreCase)
		{
			if (STRUtils.IsNullOrEmpty(fullNameType))
				throw new AbstractFactoryAttributeException(SR.AbstractFactoryAttribute_FullNameTypeNotDefined);

			// Type lookup does not throw; a missing type is reported by the null check below.
			Type pType = TypeUtils.GetType(fullNameType, false, in_IgnoreCase);

			if (pType == null)
				throw new NullTypeOfManufacturedInstanceException(STRUtils.Format(SR.NullTypeOfManufacturedInstance_NotFound, fullNameType));

			Initialization(pType);
		}
		#endregion

		#region Internal Variables

		/// <summary>
		/// <see cref="Type"/> of instance returned by <see cref="NewInstance"/> methode.
		/// </summary>
		private Type _TypeOfManufacturedInstance;

		private Object _ManufacturedInstance;
		
		#endregion

		#region Abstract Members (must be implemented)

		/// <summary>
		/// Returns a <see cref="Type"/> of instance contract.
		/// </summary>
		public abstract Type ContratManufacturedInstance { get; }

		#endregion

		#region Delcaration of virtual members

		/// <summary>
		/// Returns the <see cref="Type"/> of instance that is producted by factory.
		/// </summary>
		public Type TypeOfManufacturedInstance
		{
			get { return _TypeOfManufacturedInstance; }
		}

		#endregion

		#region Protected Methodes

		protected virtual object NewInstance()
		{
			return ClassUtils.NewInstance(TypeOfManufacturedInstance);
		}


		protected Object ManufacturedInstance
		{
			get
			{
				// Lazily created once and cached; later reads return the same instance.
				if (_ManufacturedInstance == null) _ManufacturedInstance = NewInstance();
				return _ManufacturedInstance;
			}
		}

		/// <exception cref="InvalideTypeOfManufacturedInstanceException"></exception>
		protected virtual void Validate()
		{
			// An interface contract only requires the type to implement it; otherwise the type
			// must be a concrete class assignable to the contract.
			if (ContratManufacturedInstance.IsInterface)
			{
				if (!ClassUtils.CheckInterface(TypeOfManufacturedInstance, ContratManufacturedInstance, false))
					throw new InvalideTypeOfManufacturedInstanceException(TypeOfManufacturedInstance.FullName + " n'implémente pas l'interface " + ContratManufacturedInstance.FullName);
			}
			else
			{
				if (TypeOfManufacturedInstance.IsInterface)
					throw new InvalideTypeOfManufacturedInstanceException(TypeOfManufacturedInstance.FullName + " est une interface. Ce type ne peut pas être instancié!");

				if (TypeOfManufacturedInstance.IsAbstract)
					throw new InvalideTypeOfManufacturedInstanceException(TypeOfManufacturedInstance.FullName + " est une classe abstract. Ce type ne peut pas être instancié!");

				if (!ContratManufacturedInstance.IsAssignableFrom(TypeOfManufacturedInstance))
					throw new InvalideTypeOfManufacturedInstanceException(TypeOfManufacturedInstance.FullName + " ne peut pas etre casté en " + ContratManufacturedInstance.FullName);
			}
		}

		#endregion

		#region Private Methodes

		/// <summary>
		/// ContratManufacturedInstance is abstract and is read here from the base constructor, so
		/// an override must not depend on derived-class fields.
		/// </summary>
		private void Initialization(Type in_TypeOfFactory)
		{
			_TypeOfManufacturedInstance = in_TypeOfFactory;
			Validate();
		}

		#endregion
	}
}
