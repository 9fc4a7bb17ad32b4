using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Erreur standard signalant que l'indice d'un élément dans
	/// une collection ne peut pas être atteind.
	/// </summary>
	[Serializable()]
	public class PRISATROIndexOutOfRangeException : PRISATROException 
	{
        /// <summary>
        /// Implementation par defaut
        /// </summary>
        public PRISATROIndexOutOfRangeException()
            : base()
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        public PRISATROIndexOutOfRangeException(string message) : base(message)
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public PRISATROIndexOutOfRangeException(string message, System.Exception inner) : base(message,inner)
        {

        }

        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
		protected PRISATROIndexOutOfRangeException(SerializationInfo info, StreamingContext context) : base(info,context)
		{

		}
	}
}
