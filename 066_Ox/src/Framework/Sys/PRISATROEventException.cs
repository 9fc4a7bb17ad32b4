using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Exception générique d'Erreur lors d'une callback de l'utilisateur.
	/// Ce type d'exception est lancé lors de l'appel de
	/// UserError et ne déclenche pas de traitement interne.
	/// </summary>
	[Serializable()]
	public class PRISATROEventException : PRISATROException 
	{
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="Err">L'erreur à prendre en compte</param>
        public PRISATROEventException(PRISATROEventErrorsArgs Err) : base(Err.Message, Err.E)
        {

        }

        /// <summary>
        /// Vide
        /// </summary>
        public PRISATROEventException() : base()
		{

		}
        /// <summary>
        /// Consturcteur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
		public PRISATROEventException(string message): base(message)
		{

		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public PRISATROEventException(string message, System.Exception inner)
            : base(message, inner)
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="inner">Une exception interne</param>
        public PRISATROEventException(System.Exception inner)
            : base("Erreur dans l'évènement Utilisateur", inner)
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
        protected PRISATROEventException(SerializationInfo info, StreamingContext context) : base(info,context)
		{

		}
	}
}
