using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Exception, erreur de format
	/// </summary>
	[Serializable()]
	public class PRISATROFormatException : PRISATROException 
	{
        /// <summary>
        /// Implémentation par defaut
        /// </summary>
		public PRISATROFormatException(): base()
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
		public PRISATROFormatException(string message): base(message)
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public PRISATROFormatException(string message, System.Exception inner) : base(message,inner)
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
		protected PRISATROFormatException(SerializationInfo info, StreamingContext context) : base(info,context)
		{

		}

	}
}
