using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Summary description for TagLockException.
	/// </summary>
	[Serializable()]
	public class TagLockException : PRISATROException 
	{
		/// <summary>
		/// Implémentation par defaut
		/// </summary>
		public TagLockException(): base()
		{

		}
		/// <summary>
		/// Constructeur
		/// </summary>
		/// <param name="message">Le message de l'exception</param>
		public TagLockException(string message): base(message)
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public TagLockException(string message, System.Exception inner) : base(message,inner)
        {

        }

        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
		protected TagLockException(SerializationInfo info, StreamingContext context) : base(info,context)
		{

		}

	}
}
