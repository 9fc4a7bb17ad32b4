using System;

using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    /// <summary>
    /// Classe permettant de spécifier un attribute afin de déterminer
    /// si la classe courante autorisera
    /// la synchronisation avec une classe spécifique
    /// </summary>
    [AttributeUsage(AttributeTargets.Class , AllowMultiple = false, Inherited = false)]
    public sealed class SyncServiceAttribute : PRISATROBaseAttribute
    {
        private string fullNameSynchroService;

        public string FullNameSynchroService
        {
            get { return fullNameSynchroService; }
        }
        private System.Type typeSynchro;
        public bool IgnoreCase
        {
            get { return this.ignoreCase; }
            set { this.ignoreCase = value; }
        }
        private bool ignoreCase = true;
        public System.Type TypeSynchro
        {
            get { return typeSynchro; }
        }

        /// <summary>
        /// Fixed by the constructor, so a named argument cannot change whether the class is
        /// synchronizable.
        /// </summary>
        private readonly bool synchronization ;
        public bool Synchronization
        {
            get { return synchronization; }
        }

        /// <summary>
        /// spécifie que cette classe est synchronisable
        /// </summary>
        /// <param name="in_TypeSynchro"></param>
        public SyncServiceAttribute(System.Type in_TypeSynchro)
            : this(true, in_TypeSynchro)
        {
        }
        /// <summary>
        ///spécifie que cette classe n'est pas synchronisable.
        /// </summary>
        public SyncServiceAttribute()
            : this(false, String.Empty)
        {
        }
        /// <summary>
        ///spécifie que cette classe  est synchronisable.
        ///en envoyant le nom de la classe .
        /// </summary>
        public SyncServiceAttribute(string in_FullNameTypeSynchro)
            : this(true, in_FullNameTypeSynchro)
        {
        }

        /// <summary>
        /// Initialise une nouvelle instance de la classe <see cref="SyncServiceAttribute"/>.
        /// </summary>
        /// <param name="in_Synchronizable">if set to <c>true</c> [in_ synchronizable].</param>
        /// <param name="in_FullNameTypeSynchro">The in_ full name type synchro.</param>
        public SyncServiceAttribute(bool in_Synchronizable, string in_FullNameTypeSynchro)
        {
            // The parameterless constructor passes false with an empty name, so this check lets it
            // through and no lookup is attempted.
            if (in_Synchronizable && STRUtils.IsNullOrEmpty(in_FullNameTypeSynchro))
            {
                throw new TypeSyncServiceANullException("Si la classe en cours permet d'être synchronisée, il faut déterminer le classe de synchronisation");
            }
            fullNameSynchroService = in_FullNameTypeSynchro;
            synchronization = in_Synchronizable;
            // A false flag skips the lookup, so TypeSynchro stays null even when a name was given.
            if (synchronization)
            {
                // IgnoreCase still holds its initializer (true) here, because a named IgnoreCase
                // argument on the attribute is assigned only after the constructor returns.
                typeSynchro = TypeUtils.GetTypeCharge(fullNameSynchroService, false, this.IgnoreCase);
                if (typeSynchro == null)
                {
                    // This constructor runs when the attribute is read through reflection, so a
                    // name that does not resolve throws at that point, not when the marked class
                    // compiles.
                    throw new TypeSyncServiceNonTrouveException("La classe de synchronisation n'a pas été trouvée " + FullNameSynchroService);
                }
            }
        }
        /// <summary>
        /// Initialise une nouvelle instance de la classe <see cref="SyncServiceAttribute"/>.
        /// </summary>
        /// <param name="in_Synchronizable">if set to <c>true</c> [in_ synchronizable].</param>
        /// <param name="in_TypeSynchro">The in_ type synchro.</param>
        public SyncServiceAttribute(bool in_Synchronizable, System.Type in_TypeSynchro)
        {
            // Only a synchronizable mark requires a type; a false flag may still carry one.
            if (in_Synchronizable && in_TypeSynchro == null)
            {
                throw new TypeSyncServiceANullException("Si la classe en cours permet d'être synchronisée, il faut déterminer le classe de synchronisation");
            }

            synchronization = in_Synchronizable;
            typeSynchro = in_TypeSynchro;
            // A type is kept even when synchronization is false, and its full name is copied. With
            // a null type, FullNameSynchroService stays null rather than empty.
            if (typeSynchro != null)
            {
                fullNameSynchroService = in_TypeSynchro.FullName;
            }

        }


    }
}
