using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Exception, erreur lié à un attribut
	/// </summary>
	[Serializable()]
	public class PRISATROAttributeException : PRISATROException 
	{
        /// <summary>
        /// Implémentation par defaut
        /// </summary>
    	public PRISATROAttributeException(): base()
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
		public PRISATROAttributeException(string message): base(message)
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public PRISATROAttributeException(string message, System.Exception inner) : base(message,inner)
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
		protected PRISATROAttributeException(SerializationInfo info, StreamingContext context) : base(info,context)
		{

		}

	}
}
