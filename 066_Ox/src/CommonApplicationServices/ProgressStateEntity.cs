using System;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio.Attributes;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities

    /// <summary>
    /// This class defines ProgressState entity.<br/>
    /// This entity is used as input and output parameter for all <see cref="Service"/>s of type ProgressState service.<br/>
    /// The RBS.CommonApplicationServices part of data transfert object for the ProgressState service is <see cref="ProgressStateEntity"/>.
    /// </summary>
    [Serializable]
    [XmlRoot("ProgressState")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ProgressStateEntity : ProgressStateIdEntity, IProgressStateEntity
    {
        /// <summary>
        /// Public, unlike the other entity constructors, so code outside this assembly can create
        /// progress states.
        /// </summary>
        public ProgressStateEntity()
        {
        }

        #region Properties

        /// <summary>
        /// Names and comments are kept as one field per language (FR, EN, ES, DE, IT, NL), so a new
        /// language needs new fields and properties.
        /// </summary>
        private string code;
        private string nameFR;
        private string nameEN;
        private string nameES;
        private string nameDE;
        private string nameIT;
        private string nameNL;
        private string commentFR;
        private string commentEN;
        private string commentES;
        private string commentDE;
        private string commentIT;
        private string commentNL;
        /// <summary>
        /// The four flags are bool?, so null means not given, which is not the same as false.
        /// </summary>
        private bool? publish;
        private bool? sendMail;
        private bool? updateOrders;
        private bool? createInvoice;
        /// <summary>
        /// A plain string, sent on without any format check.
        /// </summary>
        private string color;
        /// <summary>
        /// Color depend on the progress state
        /// </summary>
        public string Color
        {
            get { return color; }
            set { color = value; }
        }
        /// <summary>
        /// Code of ProgressState
        /// </summary>
        public string Code
        {
            // A textual code, while order summaries refer to states through the int
            // ProgressStateID.
            get { return code; }
            set { code = value; }
        }
        /// <summary>
        /// French name of the ProgressState
        /// </summary>
        public string NameFR
        {
            get { return nameFR; }
            set { nameFR = value; }
        }
        /// <summary>
        /// English name of the ProgressState
        /// </summary>
        public string NameEN
        {
            get { return nameEN; }
            set { nameEN = value; }
        }
        /// <summary>
        /// Spanish name of the ProgressState
        /// </summary>
        public string NameES
        {
            get { return nameES; }
            set { nameES = value; }
        }
        /// <summary>
        /// German name of the ProgressState
        /// </summary>
        public string NameDE
        {
            get { return nameDE; }
            set { nameDE = value; }
        }
        /// <summary>
        /// Italian name of the ProgressState
        /// </summary>
        public string NameIT
        {
            get { return nameIT; }
            set { nameIT = value; }
        }
        /// <summary>
        /// Dutch name of the ProgressState
        /// </summary>
        public string NameNL
        {
            get { return nameNL; }
            set { nameNL = value; }
        }
        /// <summary>
        /// French comment of ProgressState
        /// </summary>
        public string CommentFR
        {
            get { return commentFR; }
            set { commentFR = value; }
        }
        /// <summary>
        /// English comment of ProgressState
        /// </summary>
        public string CommentEN
        {
            get { return commentEN; }
            set { commentEN = value; }
        }
        /// <summary>
        /// Spanish comment of ProgressState
        /// </summary>
        public string CommentES
        {
            get { return commentES; }
            set { commentES = value; }
        }
        /// <summary>
        /// German comment of ProgressState
        /// </summary>
        public string CommentDE
        {
            get { return commentDE; }
            set { commentDE = value; }
        }
        /// <summary>
        /// Italian comment of ProgressState
        /// </summary>
        public string CommentIT
        {
            get { return commentIT; }
            set { commentIT = value; }
        }
        /// <summary>
        /// Dutch comment of ProgressState
        /// </summary>
        public string CommentNL
        {
            get { return commentNL; }
            set { commentNL = value; }
        }
        /// <summary>
        /// Pubilsh state Pubilsh = 1 Unpublish = 0
        /// </summary>
        public bool? Publish
        {
            // True means published and false means unpublished; null leaves it unset.
            get { return publish; }
            set { publish = value; }
        }
        /// <summary>
        /// Send mail = 1 , 
        /// </summary>
        public bool? SendMail
        {
            // True means a mail is sent; null leaves it unset.
            get { return sendMail; }
            set { sendMail = value; }
        }
        /// <summary>
        /// Has no doc comment; like the other flags, null means the value was not given.
        /// </summary>
        public bool? UpdateOrders
        {
            get { return updateOrders; }
            set { updateOrders = value; }
        }
        public bool? CreateInvoice
        {
            get { return createInvoice; }
            set { createInvoice = value; }
        }
        #endregion Properties

    }
    #endregion Entities

}
