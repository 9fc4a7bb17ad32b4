using System.Xml.Serialization;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout
{
    /// <summary>
    ///     Classe responsabile del load/save della griglia
    /// </summary>
    public abstract class GridLayoutManagerBase
    {
        /// <summary>
        /// Kept in memory only for the life of this manager; it is never written to the database.
        /// </summary>
        private GridLayout LayoutStandard { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// A manager without a name cannot load, save or delete anything, because the name is the
        /// key of the stored layout.
        /// </summary>
        public bool IsEnabled { get { return !string.IsNullOrEmpty(Name); } }

        protected GridLayoutManagerBase()
        {
            // New managers load their layout automatically unless a caller turns this off.
            AutoLoad = true;
        }

        #region metodi dellla classe

        /// <summary>
        ///     Salva il layout standard
        /// </summary>
        public void SaveStandard(GridLayout gridLayout)
        {
            if (CanSaveStandard())
            {
                // Stores a clone, so later changes to the grid's live layout do not change the
                // standard one.
                LayoutStandard = (GridLayout) gridLayout.Clone();
            }
        }

        /// <summary>
        ///     Carica il layout standard
        /// </summary>
        public GridLayout LoadStandard()
        {
            if (CanLoadStandard())
            {
                // Returns the stored instance itself, not a copy, so a caller that changes it
                // changes the standard layout too.
                return LayoutStandard;
            }

            return null;
        }

        /// <summary>
        ///     Restituisce true se può caricare il layout standard
        /// </summary>
        public bool CanLoadStandard()
        {
            return HasStandard();
        }

        /// <summary>
        ///     Restituisce true se può salvare il layout standard
        /// </summary>
        public bool CanSaveStandard()
        {
            return true;
        }

        /// <summary>
        ///     Restituisce se esiste un layout standard.
        /// </summary>
        public bool HasStandard()
        {
            return LayoutStandard != null;
        }

        /// <summary>
        ///     Restituisce se l'utente loggato è admin
        /// </summary>
        /// <returns></returns>
        protected bool IsAdmin()
        {
            // Group layouts depend on this check; with no logged user it is false.
            return Session.Current.UserAccount != null && Session.Current.UserAccount.IsAdmin;
        }

        public static GridLayoutManagerBase CreateGridLayoutManager()
        {
            // The database-backed manager is the only one this factory hands out.
            return new GridLayoutManagerDbXml();
        }

        #endregion

        #region metodi astratti
        /// <summary>
        ///     Restituisce se sia possibile caricare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public abstract bool CanLoad();

        /// <summary>
        ///     Carica il layout associato alla griglia indicata o null se non esiste
        /// </summary>
        /// <returns></returns>
        public abstract GridLayout Load();

        /// <summary>
        ///     Restituisce se sia possibile salvare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public abstract bool CanSaveUser();

        /// <summary>
        ///     salva il layout  personale associato alla griglia specificata
        /// </summary>
        /// <returns></returns>
        public abstract bool SaveUser(GridLayout gridLayout);

        /// <summary>
        ///     Restituisce se sia possibile cancellare il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public abstract bool CanDeleteUser();

        /// <summary>
        ///     Cancella il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public abstract bool DeleteUser();

        /// <summary>
        /// Salva il layout di gruppo
        /// </summary>
        /// <param name="gridLayout"></param>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract bool SaveGroup(GridLayout gridLayout, int idGroup);

        /// <summary>
        /// Cancella il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract bool DeleteGroup(int idGroup);

        /// <summary>
        /// Carica il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract GridLayout LoadGroup(int idGroup);

        /// <summary>
        /// Restituisce se può caricare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract bool CanLoadGroup(int idGroup);

        /// <summary>
        /// Restituisce se può salvare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract bool CanSaveGroup(int idGroup);

        /// <summary>
        /// Restituisce se può cancellare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public abstract bool CanDeleteGroup(int idGroup);
        #endregion

        public bool AutoLoad { get; set; }
    }
}
