/*
 * Defines four serializable exception types that derive from PRISATROException and add no state of
 * their own. Each constructor passes its arguments to the matching base constructor, so calling
 * code can tell these failures apart by type alone.
 */
namespace Ox.Framework.Sys 
{
	using System;

	[Serializable]
	public class FreeObjectRemotingServicesException : PRISATROException
	{
		#region Constructor Methods

		public FreeObjectRemotingServicesException() : base()
		{
		}

		public FreeObjectRemotingServicesException(string message) : base(message)
		{
		}

		public FreeObjectRemotingServicesException(string message, Exception inner) : base(message, inner)
		{
		}

		/// <summary>
		/// The runtime calls this constructor to rebuild the exception from SerializationInfo
		/// during deserialization, and deserializing fails without it.
		/// </summary>
		protected FreeObjectRemotingServicesException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
		}

		#endregion
	}

	[Serializable]
	public class PRISATROArgNullException:PRISATROException
	{
		/// <summary>
		/// Err.Message becomes the message and Err.E the inner exception; Err is dereferenced
		/// first, so a null Err throws NullReferenceException instead.
		/// </summary>
		public PRISATROArgNullException(PRISATROEventErrorsArgs Err):base(Err.Message,Err.E)
		{
		}

		public PRISATROArgNullException():base()
		{
		}

		public PRISATROArgNullException(string message):base(message)
		{
		}

		public PRISATROArgNullException(string message, Exception inner) : base(message, inner)
		{
		}

		protected PRISATROArgNullException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
		}
	}

	[Serializable]
	public class PRISATRONotImplementedException:PRISATROException
	{
		public PRISATRONotImplementedException():base()
		{
		}

		public PRISATRONotImplementedException(string message):base(message)
		{
		}

		public PRISATRONotImplementedException(string message, Exception inner) : base(message, inner)
		{
		}

		protected PRISATRONotImplementedException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
		}
	}

	[Serializable]
	public class UnauthorizedReleaseException : PRISATROException
	{
		#region Constructor Methods

		public UnauthorizedReleaseException() : base()
		{
		}

		public UnauthorizedReleaseException(string message) : base(message)
		{
		}

		public UnauthorizedReleaseException(string message, Exception inner) : base(message, inner)
		{
		}

		/// <summary>
		/// Every subclass needs its own deserialization constructor because constructors are not
		/// inherited.
		/// </summary>
		protected UnauthorizedReleaseException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
		}

		#endregion
	}

}
