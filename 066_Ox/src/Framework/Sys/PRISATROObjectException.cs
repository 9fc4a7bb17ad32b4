using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Erreur generique signalant que l'objet courant ne peut pas
	/// executer l'action demandée.
	/// </summary>
	[Serializable()]
	public class PRISATROObjectException : PRISATROException {

		/// <summary>
		/// Implémentation par defaut
		/// </summary>
		public PRISATROObjectException(): base()
		{
		
		}
		/// <summary>
		/// Constructeur
		/// </summary>
		/// <param name="message">Le message à utiliser</param>
		public PRISATROObjectException(string message): base(message)
		{
		
		}
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="message">Le message à utiliser</param>
        /// <param name="inner">Une exception interne</param>
        public PRISATROObjectException(string message, System.Exception inner)
            : base(message, inner)
        {

        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="info">Information de sérialisation</param>
        /// <param name="context">Contexte de sérialisation</param>
        protected PRISATROObjectException(SerializationInfo info, StreamingContext context) : base(info,context)
		{
		
		}
	}
}
