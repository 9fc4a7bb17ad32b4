using System;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implementation de l'interface ICharacteristicEntity
    /// </summary>
    [Serializable]
    [XmlRoot("Characteristic")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class CharacteristicEntity : BaseEntity, ICharacteristicEntity
    {
        #region Constructeurs
        /// <summary>
        /// Constructeur interne protected (non accessible hors de assembly)
        /// </summary>
        internal CharacteristicEntity()
            : base()
        {
        }
        /// <summary>
        /// Constructeur interne protected (non accessible hors de assembly) par copie
        /// </summary>
        internal CharacteristicEntity(ICharacteristicEntity characteristicEntity)
        {
            // This is a shallow copy: the Values and ValueCodes arrays are shared with the source,
            // so editing an element affects both.
            this.Name = characteristicEntity.Name;
            // The private field is copied, not the property, so an unset SysName stays unset
            // instead of being fixed to the source Name.
            this.sysName = characteristicEntity.SysName;
            this.Values = characteristicEntity.Values;
            this.ValueCodes = characteristicEntity.ValueCodes;
            this.supportAllLanguages = characteristicEntity.SupportAllLanguages;
        }
        #endregion Constructeurs

        #region ICharacteristicEntity Members

        #region SysName

        private String sysName;

        /// <summary>
        /// Name of characteristic to use for URLs in web site
        /// </summary>
        /// <remarks>P_Code : Code_Caracteristique (appele SysName car c'est le texte de remplacement pour la génération d'URL)</remarks>
        public String SysName
        {
            get
            {
                // A null, empty or whitespace SysName falls back to Name. For example, Name
                // "Color" with SysName " " returns "Color".
                if (STRUtils.IsNullOrEmptyOrWhiteSpace(this.sysName))
                {
                    return Name;
                }
                else
                {
                    return this.sysName;
                }
            }
            set { this.sysName = value; }
        }

        #endregion SysName

        #region SupportAllLanguages
        private Nullable<Boolean> supportAllLanguages;

        /// <summary>
        /// Null means the value was not specified, which is separate from false.
        /// </summary>
        public Nullable<Boolean> SupportAllLanguages
        {
            get
            {
                return this.supportAllLanguages;
            }
            set
            {
                this.supportAllLanguages = value;
            }
        }
        #endregion SupportAllLanguages

        #region Name

        /// <summary>
        /// Name of characteristic.
        /// </summary>
        /// <remarks>P_Label : Label_Caracteristique</remarks>
        public String Name
        {
            get;
            set;
        }

        #endregion Name

        #region Values

        /// <remarks>P_Value : Value_Caracteristique</remarks>
        public String[] Values
        {
            get;
            set;
        }

        #endregion Values

        #region ValueCodes

        public string[] ValueCodes
        {
            get;
            set;
        }

        #endregion ValueCodes

        #endregion ICharacteristicEntity Members
    }
}
