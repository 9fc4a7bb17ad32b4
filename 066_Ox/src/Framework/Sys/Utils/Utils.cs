/*
 * Declares four serializable exception types that hold no data or logic of their own; each
 * constructor passes its message, inner exception or serialization data unchanged to its base
 * class. ComUtilsException and DepthDirectoryInfoException derive from PRISATROException,
 * ReadOnlyDepthDirectoryInfoException derives from DepthDirectoryInfoException, and
 * FormatEmptyStringFormatException derives from StringFormatException, so a catch clause for a
 * base type also receives its subtypes.
 */
namespace Ox.Framework.Sys.Utils
{
    #region namespace

    using System;
    using System.Resources;
    using Ox.Framework;
    
    #endregion

	#region ComUtilsException
	/// <summary>
	/// The Serializable attribute pairs with the protected constructor below, so the runtime can
	/// rebuild this exception from SerializationInfo.
	/// </summary>
	[Serializable]
    public class ComUtilsException : PRISATROException
    {
        public ComUtilsException ()
        {
        }

        public ComUtilsException (string message) : base(message)
		{
        }

        /// <summary>
        /// The inner exception is handed to the base unchanged, so the wrapped failure stays
        /// attached.
        /// </summary>
        public ComUtilsException (string message, Exception inner) : base(message, inner)
        {
        }

        /// <summary>
        /// No fields are added here, so the base constructor restores all of the state.
        /// </summary>
        protected ComUtilsException (System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
        { 
        }
    }
	#endregion

	#region DepthDirectoryInfoException
	[Serializable]
    public class DepthDirectoryInfoException : PRISATROException
    {
        public DepthDirectoryInfoException ()
        {
        }

        public DepthDirectoryInfoException (string message) : base(message)
        {
        }

        public DepthDirectoryInfoException (string message, Exception inner) : base (message, inner)
        {
        }

        protected DepthDirectoryInfoException (System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base (info, context)
        { 
        }
    }
	#endregion	

		#region ReadOnlyDepthDirectoryInfoException
	/// <summary>
	/// Handlers that catch DepthDirectoryInfoException also catch this read-only case, unless a
	/// clause for this type comes first.
	/// </summary>
	[Serializable]
    public class ReadOnlyDepthDirectoryInfoException : DepthDirectoryInfoException
    {
        public ReadOnlyDepthDirectoryInfoException ()
        {
        }

        public ReadOnlyDepthDirectoryInfoException (string message) : base(message)
        {
        }

        public ReadOnlyDepthDirectoryInfoException (string message, Exception inner) : base (message, inner)
        {
        }

        protected ReadOnlyDepthDirectoryInfoException (System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base (info, context)
        { 
        }
    }

	/// <summary>
	/// Placed in the same region as the directory exceptions, but it belongs to the
	/// StringFormatException hierarchy.
	/// </summary>
	[Serializable]
    public class FormatEmptyStringFormatException : StringFormatException
    {
        public FormatEmptyStringFormatException ()
        {
        }

        public FormatEmptyStringFormatException (string message) : base(message)
        {
        }

        public FormatEmptyStringFormatException (string message, Exception inner) : base (message, inner)
        {
        }

        protected FormatEmptyStringFormatException (System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base (info, context)
        { 
        }
    }
	#endregion	
}
