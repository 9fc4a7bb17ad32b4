/*
 * Defines a small family of dispose-related exceptions rooted in PRISATROException.
 * DisposeException is the shared base, and three subclasses narrow it, so a handler can catch one
 * kind by type or all of them through DisposeException. Every constructor passes its arguments
 * unchanged to the matching base constructor, and no class adds any state.
 */
#region Using Directives

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Marked Serializable and paired with the serialization constructor below, so a formatter can
	/// rebuild the exception. A subclass needs both to stay serializable.
	/// </summary>
	[Serializable]
	public class DisposeException :
		PRISATROException
	{

		#region Constructeurs
		
		public DisposeException()
		{
		}

		
		public DisposeException(String message)
			: base(message)
		{
		}

		
		public DisposeException(String message, Exception inner)
			: base(message, inner)
		{
		}
		
		
		protected DisposeException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
		
		
		#endregion
	}


	/// <summary>
	/// This class is left unsealed, unlike the two siblings below, so it can be subclassed further.
	/// </summary>
	[Serializable]
	public class EventDisposeException :
		DisposeException
	{

		#region Constructeurs
		
		public EventDisposeException()
		{
		}

		
		public EventDisposeException(String message)
			: base(message)
		{
		}

		
		public EventDisposeException(String message, Exception inner)
			: base(message, inner)
		{
		}
		
		
		protected EventDisposeException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
		
		
		#endregion
	}


	[Serializable]
	public sealed class ExpliciteDisposeException :
		DisposeException
	{

		#region Constructeurs
		
		public ExpliciteDisposeException()
		{
		}

		
		public ExpliciteDisposeException(String message)
			: base(message)
		{
		}

		
		public ExpliciteDisposeException(String message, Exception inner)
			: base(message, inner)
		{
		}
		
		
		/// <summary>
		/// This constructor is public, while the unsealed classes above keep their serialization
		/// constructors protected.
		/// </summary>
		public ExpliciteDisposeException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
		
		
		#endregion
	}


	[Serializable]
	public sealed class GCDisposeException :
		DisposeException
	{

		#region Constructeurs
		
		public GCDisposeException()
		{
		}

		
		public GCDisposeException(String message)
			: base(message)
		{
		}

		
		public GCDisposeException(String message, Exception inner)
			: base(message, inner)
		{
		}
		
		
		public GCDisposeException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
		
		
		#endregion
	}
}
