using System;
using System.Xml.Serialization;
using System.Collections.Generic;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats
{
    /// <summary>
    /// Each of the three lists stays null until assigned and is then left out of the XML.
    /// </summary>
    public class UsageInfo
    {
        #region Constructor

        public UsageInfo()
        {

        }
        #endregion

        #region Public Properies

        /// <summary>
        /// No XmlArray name, so each entry is written as a MenuItem element, from XmlType, inside
        /// MenuInfos.
        /// </summary>
        public List<MenuItemInfo> MenuInfos { get; set; }

        public UsageLogsInfoList UsageLogs { get; set; }

        public CustomizationsInfo Customizations { get; set; }

        #endregion
    }

    [XmlType("MenuItem")]
    public class MenuItemInfo
    {
        /// <summary>
        /// The explicit values start at 1, so an unset idAction of 0 matches no member; the Action
        /// string is a separate field.
        /// </summary>
        public enum enmAction
        {
            Esporta=1,
            Anteprima=2,
            Stampa=3,
            Fax = 4,
            Mail = 5,
            ListaDistribuzione = 6,
            Pec = 7,
            Knos=8,
            CCT=9
        }

        public enum enmType
        {
            Menu =0,
            Report=1
        }

        #region Constructor

        public MenuItemInfo()
        {
            // Every new item starts in Add mode, including those built with the full constructor.
            Mode = MenuMode.Add;
        }
        /// <summary>
        /// Crea un contenitore informazioni su una voce di menu
        /// </summary>
        /// <param name="startId">Identificativo del programma di avvio</param>
        /// <param name="code">Codice della voce di menu</param>
        /// <param name="description">Descrizione argomento del menu</param>
        /// <param name="counter">Numero di accessi</param>
        public MenuItemInfo(int startId, string code, string description, int counter) : this()
        {
            StartId = startId;
            Code = code;
            Description = description;
            Counter = counter;
        }

        #endregion

        #region Public Properies


        /// <summary>
        /// StartId is used only in memory and is never written to the XML.
        /// </summary>
        [XmlIgnore()]
        public int StartId { get; set; }

        [XmlAttribute()]
        public MenuMode Mode { get; set; }

        [XmlAttribute()]
        public string Code { get; set; }

        [XmlAttribute()]
        public string Description { get; set; }

        [XmlAttribute()]
        public int Counter { get; set; }

        /// <summary>
        /// These int fields are always written, with 0 when unset.
        /// </summary>
        [XmlAttribute()]
        public int idMenu { get; set; }

        [XmlAttribute()]
        public enmType type { get; set; }

        [XmlAttribute()]
        public int pers { get; set; }

        [XmlAttribute()]
        public int idAction { get; set; }

        [XmlAttribute()]
        public string Action { get; set; }

        #endregion
    } 

    /// <summary>
    /// Entries are written as repeated UsageLog elements; Items stays null until assigned.
    /// </summary>
    public class UsageLogsInfoList : SerializableList<UsageLog>
    {
        [XmlElement("UsageLog")]
        public override List<UsageLog> Items
        {
            get;
            set;
        }

        public UsageLogsInfoList() : base()
        {
        }
    }

    public class UsageLog
    {

        #region Constructor

        public UsageLog()
        {
            
        }

        /// <summary>
        /// Crea un contenitore informazioni sulla voce
        /// </summary>
        /// <param name="pTimeStamp">Ora in cui è stata effettuata la voce</param>
        /// <param name="pUser">Utenza con cui è stato utilizzato il programma</param>
        /// <param name="pIdMenuCommand">Identificativo della voce di menu</param>
        /// <param name="pDescriptionMenuCommand">Descrizione della voce di menu</param>
        public UsageLog(string pTimeStamp, string pUser, int pIdMenuCommand,
            string pDescriptionMenuCommand)
        {
            // TimeStamp is stored as a string exactly as passed; IdParent is not set here and
            // stays 0.
            TimeStamp = pTimeStamp;
            User = pUser;
            IdMenuCommand = pIdMenuCommand;
            DescriptionMenuCommand = pDescriptionMenuCommand;
        }
        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string TimeStamp { get; set; }

        /// <summary>
        /// Indica lo user sotto il quale è stata effettualta l'operazione
        /// </summary>
        [XmlAttribute()]
        public string User { get; set; }

        /// <summary>
        /// Identificativo della voce di menu
        /// </summary>
        [XmlAttribute()]
        public int IdMenuCommand { get; set; }

        /// <summary>
        /// Descrizione della voce di menu
        /// </summary>
        [XmlAttribute()]
        public string DescriptionMenuCommand { get; set; }

        [XmlAttribute()]
        public int IdParent { get; set; }

        public CustomExtension Custom{ get; set; }
        #endregion
    }
}
