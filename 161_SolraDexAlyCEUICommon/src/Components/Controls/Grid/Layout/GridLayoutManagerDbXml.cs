/*
 * Persists grid layouts as XML through LightDescriptorProvider, either as the current user's
 * personal layout or as a layout for a numbered group. The personal layout is looked up once by
 * Name and cached in _layoutUser, then reused by CanLoad, Load, SaveUser and DeleteUser, while
 * group layouts are looked up fresh on every call. Saves serialize the GridLayout with
 * Utils.ToXML, publish it and read the stored settings back to copy their id onto the item. Loads
 * deserialize with Utils.FromXML and turn parse errors into a null result. Group operations
 * additionally require an admin user.
 */
using System;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout
{
    /// <summary>
    ///     Classe responsabile del load/save della griglia su database
    /// </summary>
    public class GridLayoutManagerDbXml : GridLayoutManagerBase
    {
        #region campi&proprietà

        /// <summary>
        ///     grid layout per utente
        /// </summary>
        private IGridLayoutItem _layoutUser;

        /// <summary>
        ///     Restituisce il layout per utente
        /// </summary>
        private IGridLayoutItem LayoutUser
        {
            get
            {
                // The lookup runs only while Name is set and only until a value is cached; with an
                // empty Name this stays null, which is why callers test IsEnabled first. A name
                // with no stored layout caches a new default GridLayoutItem instead of null.
                if (_layoutUser == null && IsEnabled)
                {
                    _layoutUser = FindGridLayoutByName(Name);
                }

                return _layoutUser;
            }
        }
        #endregion

        #region metodi privati
        private bool PublishItem(IGridLayoutItem itemSave, int? idGroup)
        {
            IFullDescriptorProvider prov = LightDescriptorProvider.Instance;
            IComponentSettingsItemDescriptor componentSettingsBase = itemSave.ToComponentSettingsItem();
            // A group id routes the item to that group; null publishes it as the user's own
            // layout.
            if (idGroup != null)
            {
                componentSettingsBase.IdGruppo = idGroup;
            }

            prov.PublishComponentSettings(componentSettingsBase, false);


            // The published settings are read back by the same base or group search and name, so
            // the stored id is copied onto the item and later deletes and saves can refer to it.
            IComponentSettingsItemDescriptor componentSettings;
            if (idGroup != null)
            {
                componentSettings = prov.GetGroupComponentSettings(GridLayoutItem.GroupSearch(idGroup.Value), itemSave.Name);
            }
            else
            {
                componentSettings = prov.GetComponentSettings(GridLayoutItem.BaseSearch, itemSave.Name);
            }
            // set gridlayout id
            itemSave.Id = componentSettings.Id;
            // The result is true whenever the publish and the read-back return.
            return true;
        }

        private bool DeleteCurrentItem()
        {
            //leggendo il layout caricato perdo l'id per il cui faccio una lettura ad hoc
            IComponentSettingsItemDescriptor componentSettingsItemDescriptor = ReadComponentSettingsItem();
            // The cached item outlives the delete in _layoutUser, so its id is cleared before the
            // stored entry is removed.
            LayoutUser.Id = 0;
            return DeleteItem(componentSettingsItemDescriptor);
        }

        private bool DeleteGroupItem(int idGruppo)
        {
            IComponentSettingsItemDescriptor componentSettings = ReadComponentSettingsGruppo(idGruppo);
            return DeleteItem(componentSettings);
        }

        private bool DeleteItem(IComponentSettingsItemDescriptor settingsBase)
        {
            // The result is true whenever DeleteComponentSettings returns.
            LightDescriptorProvider.Instance.DeleteComponentSettings(settingsBase);
            return true;
        }

        private IComponentSettingsItemDescriptor ReadComponentSettingsItem()
        {
            IComponentSettingsItemDescriptor layoutAttuale = LayoutUser.ToComponentSettingsItem();
            // Searches with the component and context names taken from the cached layout, together
            // with Name.
            IComponentSettingsSearchDescriptor searchDescriptor = new ComponentSettingsSearchDescriptor()
            {
                ComponentName = layoutAttuale.ComponentName,
                ContextName = layoutAttuale.ContextName
            };
            return LightDescriptorProvider.Instance.GetComponentSettings(searchDescriptor, Name);
        }

        private IComponentSettingsItemDescriptor ReadComponentSettingsGruppo(int idGruppo)
        {
            IComponentSettingsSearchDescriptor searchDescriptor = GridLayoutItem.GroupSearch(idGruppo);
            searchDescriptor.IdGruppo = idGruppo;
            return LightDescriptorProvider.Instance.GetGroupComponentSettings(searchDescriptor, Name);
        }

        private IGridLayoutItem FindGridLayoutByName(string name)
        {
            IFullDescriptorProvider layoutProvider = LightDescriptorProvider.Instance;
            var baseSearch = GridLayoutItem.BaseSearch;
            IComponentSettingsItemDescriptor layout = layoutProvider.GetComponentSettings(baseSearch, name);
            // A missing entry yields a new default item rather than null, so callers can test
            // IsNew and IsEmpty without a null check.
            if (layout == null)
            {
                return new GridLayoutItem();
            }

            return new GridLayoutItem()
            {
                Id = layout.Id,
                Name = layout.ItemName,
                Xml = layout.SerializedData
            };
        }

        private IGridLayoutItem FindGridLayoutByNameAndGroup(string name, int idGruppo)
        {
            IFullDescriptorProvider layoutProvider = LightDescriptorProvider.Instance;
            var groupSearch = GridLayoutItem.GroupSearch(idGruppo);
            IComponentSettingsItemDescriptor layout = layoutProvider.GetGroupComponentSettings(groupSearch, name);
            if (layout == null)
            {
                return new GridLayoutItem();
            }

            return new GridLayoutItem()
            {
                Id = layout.Id,
                Name = layout.ItemName,
                Xml = layout.SerializedData
            };
        }

        #endregion

        #region metodi astratti

        /// <summary>
        ///     Restituisce se sia possibile caricare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public override bool CanLoad()
        {
            // IsEnabled is tested first so LayoutUser is not read when Name is empty.
            return IsEnabled && !LayoutUser.IsNew && !LayoutUser.IsEmpty;
        }

        /// <summary>
        ///     Restituisce se sia possibile salvare un layout per la griglia specificata
        /// </summary>
        /// <returns></returns>
        public override bool CanSaveUser()
        {
            return IsEnabled;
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

            // Writes into the cached item, so a later Load on the same instance sees the new XML
            // without another lookup.
            LayoutUser.Xml = Utils.ToXML(gridLayout);
            LayoutUser.Name = Name;
            return PublishItem(LayoutUser, null);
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

            if (LayoutUser.IsEmpty)
            {
                return null;
            }

            // Also yields null when the stored XML cannot be deserialized.
            return LoadLayoutFromXml(LayoutUser);
        }

        /// <summary>
        ///     Restituisce se sia possibile cancellare il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public override bool CanDeleteUser()
        {
            // An existing entry can be deleted even when its XML is empty, unlike CanLoad.
            return IsEnabled && !LayoutUser.IsNew;
        }

        /// <summary>
        ///     Cancella il layout associato alla griglia indicata
        /// </summary>
        /// <returns></returns>
        public override bool DeleteUser()
        {
            if (!CanDeleteUser())
            {
                return false;
            }

            return DeleteCurrentItem();
        }

        /// <summary>
        /// Salva il layout di gruppo
        /// </summary>
        /// <param name="gridLayout"></param>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool SaveGroup(GridLayout gridLayout, int idGroup)
        {
            // With no Name or no admin user, nothing is stored and false is returned.
            if (!CanSaveGroup(idGroup))
            {
                return false;
            }


            // Starts from the stored group entry when one exists, so the item carries its stored
            // id; otherwise it starts from a new default item.
            IGridLayoutItem layoutGroup = FindGridLayoutByNameAndGroup(Name, idGroup);
            layoutGroup.Xml = Utils.ToXML(gridLayout);
            layoutGroup.Name = Name;
            return PublishItem(layoutGroup, idGroup);
        }

        /// <summary>
        /// Cancella il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool DeleteGroup(int idGroup)
        {
            if (!CanDeleteGroup(idGroup))
            {
                return false;
            }

            return DeleteGroupItem(idGroup);
        }

        /// <summary>
        /// Carica il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override GridLayout LoadGroup(int idGroup)
        {
            // CanLoadGroup already performs a group lookup, so a load reads the provider twice.
            if (!CanLoadGroup(idGroup))
            {
                return null;
            }


            IGridLayoutItem layoutGroup = FindGridLayoutByNameAndGroup(Name, idGroup);
            if (layoutGroup.IsEmpty)
            {
                return null;
            }

            return LoadLayoutFromXml(layoutGroup);
        }

        private static GridLayout LoadLayoutFromXml(IGridLayoutItem item)
        {
            string data = item.Xml;
            GridLayout layout = null;
            try
            {
                layout = Utils.FromXML<GridLayout>(data);
            }
            catch (Exception e)
            {
                // Any exception while parsing is logged at error level, when that level is
                // enabled, and swallowed, so the caller receives null just as if no layout
                // existed.
                if (FrameworkServices.Logger.IsErrorEnabled())
                {
                    FrameworkServices.Logger.Error("Layout griglia non caricato: {0}", e);
                }
            }

            return layout;
        }

        /// <summary>
        /// Restituisce se può caricare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanLoadGroup(int idGroup)
        {
            // Group layouts are open only to an admin: IsAdmin requires a current user account
            // with IsAdmin set, so with no account this returns false.
            if (!IsEnabled || !IsAdmin())
            {
                return false;
            }

            IGridLayoutItem item = FindGridLayoutByNameAndGroup(Name, idGroup);

            return !item.IsNew && !item.IsEmpty;
        }

        /// <summary>
        /// Restituisce se può salvare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanSaveGroup(int idGroup)
        {
            // Saving needs no existing entry; SaveGroup creates one when the lookup finds nothing.
            return IsEnabled && IsAdmin();
        }

        /// <summary>
        /// Restituisce se può cancellare il layout di gruppo
        /// </summary>
        /// <param name="idGroup"></param>
        /// <returns></returns>
        public override bool CanDeleteGroup(int idGroup)
        {
            if (!IsEnabled || !IsAdmin())
            {
                return false;
            }

            // Only existence is checked here, so an entry with empty XML can still be deleted.
            return !FindGridLayoutByNameAndGroup(Name, idGroup).IsNew;
        }

        #endregion
    }
}
