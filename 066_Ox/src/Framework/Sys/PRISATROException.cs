/*
 * Root exception of the framework. It adds to Exception an optional reference to an event error
 * record, which subclasses set and callers read through Err.
 */
#region Using Directives

using System;
using System.Runtime.Serialization;

#endregion

namespace Ox.Framework.Sys
{
	[Serializable]
	public class PRISATROException : Exception
	{
		#region Contante gestion excepions utilisateurs
		
		public const string ErrEventsUser = "Erreur dans l'évènement utilisateur";
		
		#endregion

		#region Donnée gestion exceptions Evenements utilisateurs
		
		// Donnée
		PRISATROEventErrorsArgs FErr;

		// Acceder aux données
		protected void Set_EventErrorsArgs (PRISATROEventErrorsArgs _Err)
		{	FErr = _Err;	}

		/// <summary>
		/// Read-only for callers. It stays at its default until a subclass calls
		/// Set_EventErrorsArgs, because no constructor here assigns the field.
		/// </summary>
		public PRISATROEventErrorsArgs Err
		{	get {	return FErr;	}	}
		
		#endregion
	
		#region Exceptions
		
		/// <summary>
		/// Takes the message and inner exception from the record's Message and E members, but does
		/// not store the record itself.
		/// </summary>
		public PRISATROException (PRISATROEventErrorsArgs Err)
			:
			base (Err.Message, Err.E)
		{
		}

		
		public PRISATROException(String _Message)
			:
			base(_Message)
		{
		}

		
		public PRISATROException(String _Message, Exception _InnerException)
			:
			base(_Message, _InnerException)
		{
		}
		
		
		public PRISATROException()
		{
		}

		
		protected PRISATROException(SerializationInfo info, StreamingContext context)
			:
			base(info, context)
		{
		}
		
		#endregion
	}
}
