using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Suppression only silences the type-name versus namespace naming rule; it has no runtime
    /// effect.
    /// </summary>
    [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1724:TypeNamesShouldNotMatchNamespaces", Justification = "Kept name to have the same named thant DataContract")]

    /// <summary>
    /// Handle generic contact information
    /// </summary>
    [Serializable()]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [XmlRoot("Contact")]
    public sealed class ContactBO : BaseEntity, IContactBO, IITCloneable<IContactBO>, ICloneable, IITCloneable<ContactBO>
    {
        #region PRIVATE MEMBERS
        /// <summary>
        /// The address field is owned by this contact: it is freed when replaced through Address or
        /// when the contact is disposed.
        /// </summary>
        private string phone;
        private string title;
        private string fisrtName;
        private string lastName;
        private string company;
        private AddressBO address;
        #endregion
        #region Finalizer
        /// <summary>
        /// The address is released first, and the base dispose runs in finally so it still happens
        /// if freeing the address throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull(ref this.address);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion
        #region PUBLIC METHODS

        /// <summary>
        /// Phone number of the contact
        /// </summary>
        public string Phone
        {
            get { return phone; }
            set { phone = value; }
        }
        /// <summary>
        /// Title of the contact
        /// </summary>
        public string Title
        {
            get { return title; }
            set { title = value; }
        }
        /// <summary>
        /// Firstname of the contact
        /// </summary>
        public string FirstName
        {
            get { return fisrtName; }
            set { fisrtName = value; }
        }
        /// <summary>
        /// Lastname of the contact
        /// </summary>
        public string LastName
        {
            get { return lastName; }
            set { lastName = value; }
        }
        /// <summary>
        /// Company of the contact
        /// </summary>
        public string Company
        {
            get { return company; }
            set { company = value; }
        }
        /// <summary>
        /// Returns the address of the contact.
        /// </summary>
        /// <returns>An AddressBO representing the Contact's Address</returns>
        public AddressBO Address
        {
            get { return this.address; }
            set
            {
                // The previous address, if it is a different object, is freed before the new one is stored. A caller must not
                // keep using an address it handed in earlier once it has been replaced.
                if (!ReferenceEquals(this.address, value))
                {
                    ClassUtils.FreeAndNull(ref this.address);
                }
                this.address = value;
            }
        }

        #endregion
        #region CONSTRUCTORS

        /// <summary>
        /// <para>Constructor that takes one mandatory parameter. Initializes a new instance of the ContactBO class.</para>
        /// </summary>
        /// <param name="address">The address of the contact</param>
        internal ContactBO(AddressBO address)
        {
            // The passed address is stored by reference, not copied, so this contact takes
            // ownership and will free it on dispose.
            this.address = address;
        }

        internal ContactBO()
        {
        }



        #endregion

        #region IContactBO Membres

        Contracts.IAddressBO Contracts.IContactBO.Address
        {
            get
            {
                // Returns the live field, not a copy; changes through the interface affect this
                // contact.
                return this.address;
            }
            set
            {
                // Goes through the public setter so the old address is freed. The cast throws
                // InvalidCastException if the value is another IAddressBO implementation.
                this.Address = (AddressBO)value;
            }
        }

        #endregion

        #region IS2BO_Ext Membres

        /// <summary>
        /// Creates a new ContactBO that is a copy of the current instance, including a copy of its address.
        /// </summary>
        /// <returns>Clone</returns>
        public ContactBO Copy()
        {
            // MemberwiseClone alone would share the address, and disposing either copy would then
            // free it for both; the address is therefore deep-copied below.
            ContactBO clone = (ContactBO)MemberwiseClone();
            // A null address stays null in the clone.
            if (this.address != null)
            {
                clone.address = this.address.Copy();
            }
            return clone;
        }

        /// <summary>
        /// Creates a copy of the current object.
        /// </summary>
        /// <returns>The clone object</returns>
        public object Clone()
        {
            return Copy();
        }

        #endregion

        Contracts.IContactBO IITCloneable<Contracts.IContactBO>.Copy()
        {
            return Copy();
        }
    }
}
