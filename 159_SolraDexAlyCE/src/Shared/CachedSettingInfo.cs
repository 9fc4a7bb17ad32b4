using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.Shared
{
    /// <summary>
    /// Classe che incapsula un settaggio standard e le personalizzazioni delle varie aree configurate
    /// </summary>
    [Obsolete("non usato", true)]
    public class CachedSettingInfo
    {
        public CachedSettingInfo()
        {
            IsStandardSettingInfoLoaded = false;
            StandardSetting = new StandardSettingInfo();
            AreAllCustomValuesLoaded = false;
            CustomValues = new List<CustomSettingInfo>();
        }

        #region Proprieta'

        /// <summary>
        /// Indica se è stato o meno caricato il settaggio dal DB
        /// </summary>
        public Boolean IsStandardSettingInfoLoaded
        {
            get;
            private set;
        }

        /// <summary>
        /// Settaggio standard impostato dal developer
        /// </summary>
        public StandardSettingInfo StandardSetting
        {
            get;
            private set;
        }

        /// <summary>
        /// Indica se sono tutti stati recuperati i valori dei settings in base alle personalizzazioni
        /// </summary>
        public Boolean AreAllCustomValuesLoaded
        {
            get;
            private set;
        }

        /// <summary>
        /// Collezione che contiene i valori di personalizzazione del settaggio associato
        /// </summary>
        public List<CustomSettingInfo> CustomValues
        {
            get;
            private set;
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Funzione utilizzata per restituire una copia aggiornata dell'oggetto StandardSettingInfo
        /// </summary>
        /// <returns></returns>
        public StandardSettingInfo GetStandardSettingInfo()
        {
            StandardSettingInfo result = null;

            if (IsStandardSettingInfoLoaded)
            {
                result = new StandardSettingInfo();
                result.Name = this.StandardSetting.Name;
                result.Group = this.StandardSetting.Group;
                result.DataType = this.StandardSetting.DataType;
                result.InputMask = this.StandardSetting.InputMask;
                result.DefaultValue = this.StandardSetting.DefaultValue;
                result.IsConfigurable = this.StandardSetting.IsConfigurable;
                result.IsEncrypted = this.StandardSetting.IsEncrypted;
            }

            return result;
        }

        /// <summary>
        /// Funzione utilizzata per impostare l'oggetto interno di tipo StandardSettingInfo con i valori passati come parametro
        /// </summary>
        /// <param name="standardSettingInfo"></param>
        public void SetStandardSettingInfo(StandardSettingInfo standardSettingInfo)
        {
            if (!IsStandardSettingInfoLoaded)
            {
                StandardSetting.Name = standardSettingInfo.Name;
                StandardSetting.Group = standardSettingInfo.Group;
                StandardSetting.DataType = standardSettingInfo.DataType;
                StandardSetting.InputMask = standardSettingInfo.InputMask;
                StandardSetting.DefaultValue = standardSettingInfo.DefaultValue;
                StandardSetting.IsConfigurable = standardSettingInfo.IsConfigurable;
                StandardSetting.IsEncrypted = standardSettingInfo.IsEncrypted;
                IsStandardSettingInfoLoaded = true;
            }
        }

        /// <summary>
        /// Funzione utilizzata per impostare le proprietà di un oggetto StandardSettingInfo con i valori del setting cachato
        /// </summary>
        /// <param name="standardSettingInfo"></param>
        public void LoadStandardSettingInfo(StandardSettingInfo standardSettingInfo)
        {
            standardSettingInfo.Name = StandardSetting.Name;
            standardSettingInfo.Group = StandardSetting.Group;
            standardSettingInfo.DataType = StandardSetting.DataType;
            standardSettingInfo.InputMask = StandardSetting.InputMask;
            standardSettingInfo.DefaultValue = StandardSetting.DefaultValue;
            standardSettingInfo.IsConfigurable = StandardSetting.IsConfigurable;
            standardSettingInfo.IsEncrypted = StandardSetting.IsEncrypted;
        }

        /// <summary>
        /// Funzione utilizzata per restituire l'oggetto CustomSettingInfo relativo al LevelId e al LevelKey passato in input
        /// </summary>
        /// <param name="levelId"></param>
        /// <param name="levelKey"></param>
        /// <returns></returns>
        public CustomSettingInfo GetCustomSettingInfo(int levelId, string levelKey)
        {
            return CustomValues.Where(csi => csi.LevelId == levelId && (csi.LevelId == SettingConstants.generalLevelId || (csi.LevelId != SettingConstants.generalLevelId && csi.LevelKey == levelKey))).FirstOrDefault();
        }

        /// <summary>
        /// Funzione utilizzata per aggiungere un valore alla collection di valori di personalizzazione
        /// </summary>
        /// <param name="levelId"></param>
        /// <param name="levelKey"></param>
        /// <param name="value"></param>
        public void AddCustomValue(int levelId, string levelKey, string value)
        {
            if (levelId == SettingConstants.generalLevelId)
            {
                levelKey = SettingConstants.generalLevelKey;
            }
            CustomValues.Add(new CustomSettingInfo() { LevelId = levelId, LevelKey = levelKey, Value = value });
        }

        /// <summary>
        /// Funzione utilizzata per impostare la lista di valori relativi alle personalizzazioni del setting in questione
        /// </summary>
        /// <param name="customValues"></param>
        public void SetCustomValues(List<CustomSettingInfo> customValues)
        {
            if (customValues != null)
            {
                CustomValues = new List<CustomSettingInfo>(customValues);
                AreAllCustomValuesLoaded = true;
            }
        }
        #endregion
    }
}
