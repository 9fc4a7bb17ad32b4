using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.OxIO;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Orders progress state status Entity
	/// </summary>
    [Ox.Sys.JalsaLio.ServiceValidator(typeof(OrderProgressStateLogValidator))]
    [Serializable]
	[XmlRoot("ProgressState")]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class OrderProgressStateLogEntity : ValnetiaEntity,Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity
	{
		/// <summary>
		/// Backing fields for the IOrderProgressStateLogEntity members; defaults are set in the
		/// constructor.
		/// </summary>
		int orderID;
		DateTime date;
		int? progressStateID;
		string comment;
		bool publish;
		bool sendEmail;
		bool updateOrderProgressState;
		BinStreamObject attachment;
		string attachmentFileName;
		string invoiceID;
		BinStreamObject invoice;
		string invoiceFileName;
		DateTime? invoiceDate;
		string progressStateMnemonicName;
		ReplaceFieldEntity replaceField1;
		ReplaceFieldEntity replaceField2;
		ReplaceFieldEntity replaceField3;
		ReplaceFieldEntity replaceField4;
		ReplaceFieldEntity replaceField5;
        bool? createInvoice;

        /// <summary>
        /// Gets or sets the create invoice.
        /// </summary>
        /// <value>The create invoice.</value>
        public bool? CreateInvoice { get => createInvoice; set => createInvoice = value; }

        #region IOrderProgressStateLogEntity Members

        /// <summary>
        /// Order Identifier
        /// </summary>
        public int OrderID
		{
			get { return orderID; }
			set { orderID = value; }
		}
		/// <summary>
		/// Date of the progress status
		/// </summary>
		public DateTime Date
		{
			get { return date; }
			set { date = value; }
		}

		/// <summary>
		/// Mnemonic Name of the progress status associated with the order
		/// </summary>
		public string ProgressStateMnemonicName
		{
			get { return progressStateMnemonicName; }
			set { progressStateMnemonicName = value; }
		}


		/// <summary>
		/// Value of the process status
		/// </summary>
		public int? ProgressStateID
		{
			get { return progressStateID; }
			set { progressStateID = value; }
		}

		/// <summary>
		/// Comment to the process status
		/// </summary>
		public string Comment
		{
			get { return comment; }
			set { comment = value; }
		}
		/// <summary>
		/// true if status must be published, false if it must be hidden
		/// </summary>
		public bool Publish
		{
			get { return publish; }
			set { publish = value; }
		}
		/// <summary>
		/// True if customer must be notified by email, false if not
		/// </summary>
		public bool SendEmail
		{
			get { return sendEmail; }
			set { sendEmail = value; }
		}
		/// <summary>
		/// true if the new status must replace the current status of the order
		/// </summary>
		public bool UpdateOrderProgressState
		{
			get { return updateOrderProgressState; }
			set { updateOrderProgressState = value; }
		}
		/// <summary>
		/// Gets or sets the name of the attached file.
		/// </summary>
		/// <value>The name of the attached file.</value>
		public string AttachmentFileName
		{
			get { return attachmentFileName; }
			set { attachmentFileName = value; }
		}
		/// <summary>
		/// Gets or sets the invoice ID.
		/// </summary>
		/// <value>The invoice ID.</value>
		public string InvoiceID
		{
			get { return invoiceID; }
			set { invoiceID = value; }
		}
		/// <summary>
		/// Gets or sets the invoice date.
		/// </summary>
		/// <value>The invoice date.</value>
		public DateTime? InvoiceDate
		{
			get { return invoiceDate; }
			set { invoiceDate = value; }
		}
        /// <summary>
        /// Gets or sets the invoice.
        /// </summary>
        /// <value>The invoice.</value>
        public BinStreamObject Invoice
        {
            get { return invoice; }
            set { invoice = value; }
        }

        /// <summary>
        /// Gets or sets the name of the invoice file.
        /// </summary>
        /// <value>The name of the invoice file.</value>
        public string InvoiceFileName
        {
            get { return invoiceFileName; }
            set { invoiceFileName = value; }
        }

        /// <summary>
        /// Gets or sets the attachment.
        /// </summary>
        /// <value>The attachment.</value>
        public Ox.Sys.JalsaLio.OxIO.BinStreamObject Attachment
		{
			get { return attachment; }
			set { attachment = value; }
		}

		/// <summary>
		/// Gets ou sets first replace entity
		/// </summary>
		public ReplaceFieldEntity ReplaceField1
		{
			get { return replaceField1; }
			set { replaceField1 = value; }
		}
		/// <summary>
		/// Gets ou sets second replace entity
		/// </summary>
		public ReplaceFieldEntity ReplaceField2
		{
			get { return replaceField2; }
			set { replaceField2 = value; }
		}
		/// <summary>
		/// Gets ou sets third replace entity
		/// </summary>
		public ReplaceFieldEntity ReplaceField3
		{
			get { return replaceField3; }
			set { replaceField3 = value; }
		}
		/// <summary>
		/// Gets ou sets fourth replace entity
		/// </summary>
		public ReplaceFieldEntity ReplaceField4
		{
			get { return replaceField4; }
			set { replaceField4 = value; }
		}
		/// <summary>
		/// Gets ou sets fifth replace entity
		/// </summary>
		public ReplaceFieldEntity ReplaceField5
		{
			get { return replaceField5; }
			set { replaceField5 = value; }
		}
		#endregion

		/// <summary>
		/// Internal, so instances are created within this assembly; XML serialization and callers
		/// get the defaults below.
		/// </summary>
		internal OrderProgressStateLogEntity()
		{

			// The date defaults to the value of DateUtils.Aujourdhui() at construction.
			Date = DateUtils.Aujourdhui();
			// A ProgressStateID of 0 together with a blank mnemonic counts as "no state" for the
			// validator.
			progressStateID = 0;
			// Text fields default to a single space rather than null; the validators trim or test
			// for null or empty, so code comparing with null must allow for this.
			progressStateMnemonicName = " ";
			attachmentFileName = " ";
			// The attachment and invoice start as one-byte streams, not null; the validator's
			// content checks need more than 10 bytes.
			attachment = new BinStreamObject( new byte[1]);
			invoiceFileName = " ";
			invoice = new BinStreamObject( new byte[1]);
			// Each of the five replace fields starts with a blank name and value, so callers can
			// set properties without creating the object first.
			replaceField1 = new ReplaceFieldEntity();
			replaceField1.Name = " ";
			replaceField1.Value = " ";
			replaceField2 = new ReplaceFieldEntity();
			replaceField2.Name = " ";
			replaceField2.Value = " ";
			replaceField3 = new ReplaceFieldEntity();
			replaceField3.Name = " ";
			replaceField3.Value = " ";
			replaceField4 = new ReplaceFieldEntity();
			replaceField4.Name = " ";
			replaceField4.Value = " ";
			replaceField5 = new ReplaceFieldEntity();
			replaceField5.Name = " ";
			replaceField5.Value = " ";
		}

		/// <summary>
		/// Frees the attachment and invoice streams and drops the references; the base dispose runs
		/// in finally even if freeing fails.
		/// </summary>
		protected override void ExpliciteDispose()
		{
			try
			{
				ClassUtils.FreeObject(attachment);
				attachment = null;
				ClassUtils.FreeObject(invoice);
				attachment = null;
				invoice = null;
			}
			finally
			{
				base.ExpliciteDispose();
			}
		}

		/// <summary>
		/// Initializes this instance.
		/// </summary>
		public void Init()
		{
		}

		/// <summary>
		/// Gets or sets the invoice.
		/// </summary>
		/// <value>The invoice.</value>
		IBinStreamObject IOrderProgressStateLogEntity.Invoice
		{
			// Explicit interface members expose the concrete fields through their interface types.
			get
			{
				return invoice;
			}
			set
			{
				// The setter casts to BinStreamObject, so assigning any other IBinStreamObject
				// throws InvalidCastException; null passes through.
				invoice = (BinStreamObject)value;
			}
		}

		IBinStreamObject IOrderProgressStateLogEntity.Attachment
		{
			get
			{
				return attachment;
			}
			set
			{
				attachment = (BinStreamObject)value;
			}
		}

		IReplaceFieldEntity IOrderProgressStateLogEntity.ReplaceField1
		{
			get
			{
				return replaceField1;
			}
			set
			{
				// The cast means only ReplaceFieldEntity instances or null can be assigned through
				// the interface.
				replaceField1 = (ReplaceFieldEntity)value;
			}
		}

		IReplaceFieldEntity IOrderProgressStateLogEntity.ReplaceField2
		{
			get
			{
				return replaceField2;
			}
			set
			{
				replaceField2 = (ReplaceFieldEntity)value;
			}
		}

		IReplaceFieldEntity IOrderProgressStateLogEntity.ReplaceField3
		{
			get
			{
				return replaceField3;
			}
			set
			{
				replaceField3 = (ReplaceFieldEntity)value;
			}
		}

		IReplaceFieldEntity IOrderProgressStateLogEntity.ReplaceField4
		{
			get
			{
				return replaceField4;
			}
			set
			{
				replaceField4 = (ReplaceFieldEntity)value;
			}
		}

		IReplaceFieldEntity IOrderProgressStateLogEntity.ReplaceField5
		{
			get
			{
				return replaceField5;
			}
			set
			{
				replaceField5 = (ReplaceFieldEntity)value;
			}
		}
	}
}
