using System;
using System.IO;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout
{
    /// <summary>
    ///     Classe responsabile del load/save della griglia attraverso un file xml
    /// </summary>
    [Obsolete("solo per test")]
    class GridLayoutManagerFileXml : GridLayoutManagerBase
    {
        #region campi&proprietà
        /// <summary>
        /// Layouts are written under the user's temp folder.
        /// </summary>
        private static readonly string PathRoot = Path.GetTempPath();
        private string PathFile
        {
            get
            {
                if (string.IsNullOrEmpty(Name))
                {
                    return string.Empty;
                }
                var customLayoutFile = @"grid_layout_tipo_{0}.xml";
                // The name is escaped before being used in the file name, so spaces and similar
                // characters do not end up in the path as they are.
                var fileName = string.Format(customLayoutFile, Uri.EscapeUriString(Name));
                return Path.Combine(PathRoot, fileName);
            }
        }

        #endregion

        #region metodi astratti

        /// <summary>
        ///     Restituisce se sia possibile caricare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public override bool CanLoad()
        {
            return FileExist;
        }

        /// <summary>
        ///     Restituisce se sia possibile salvare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public override bool CanSaveUser()
        {
            // An empty path means no name is set, so nothing would be written.
            return Directory.Exists(PathRoot) && !string.IsNullOrEmpty(PathFile);
        }

        private bool FileExist
        {
            get { return File.Exists(PathFile); }
        }

        /// <summary>
        ///     salva il layout  personale associato alla griglia specificata
        /// </summary>
        /// <returns></returns>
        public override bool SaveUser(GridLayout gridLayout)
        {
            if (!CanSaveUser())
            {
                return false;
            }

            var xml = Utils.ToXML(gridLayout);
            File.WriteAllText(PathFile, xml);
            return true;
        }

        /// <summary>
        ///     Carica il layout associato alla griglia indicata o null se non esiste
        /// </summary>
        /// <returns></returns>
        public override GridLayout Load()
        {
            if (!CanLoad())
            {
                return null;
            }

            // Unlike the database manager, a malformed file is not caught here and the exception
            // reaches the caller.
            return Utils.FromXML<GridLayout>(File.ReadAllText(PathFile));
        }

        /// <summary>
        ///     Restituisce se sia possibile cancellare il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public override bool CanDeleteUser()
        {
            return CanLoad();
        }

        /// <summary>
        ///     Cancella il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public override bool DeleteUser()
        {
            // Deletes only when the file exists; a missing file gives false.
            if (FileExist)
            {
                File.Delete(PathFile);
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Salva il layout di gruppo
        /// </summary>
        /// <param name="gridLayout"></param>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool SaveGroup(GridLayout gridLayout, int idGroup)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Cancella il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool DeleteGroup(int idGroup)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Carica il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override GridLayout LoadGroup(int idGroup)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Restituisce se può caricare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanLoadGroup(int idGroup)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Restituisce se può salvare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanSaveGroup(int idGroup)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Restituisce se può cancellare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanDeleteGroup(int idGroup)
        {
            throw new NotImplementedException();
        }
        #endregion
    }
}
