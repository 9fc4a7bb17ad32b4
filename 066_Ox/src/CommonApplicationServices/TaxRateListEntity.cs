using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities


    /// <summary>
    /// This class descibes a list of tax rates.<br/>
    /// This entity is used as input and output parameter for all tax rate related <see cref="Service"/><br/>
    /// The RBS.CommonApplicationServices part of data transfert object is <see cref="TaxRateEntity"/>.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("TaxRateList")]
    public class TaxRateListEntity : ValnetiaEntity, ITaxRateListEntity
    {
        /// <summary>
        /// The list is created here, so TaxRateList never returns null.
        /// </summary>
        internal TaxRateListEntity()
        {
            taxRateList = new List<TaxRateEntity>();
        }
        /// <summary>
        /// Has no body; calling it has no effect.
        /// </summary>
        public void Init(string TaxRateService)
        {

        }
        /// <summary>
        /// Free resources before garbage collector.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            // Disposes the rates before the base cleanup.
            taxRateList.ClearAndDispose<TaxRateEntity>();
            base.ExpliciteDispose();
        }

        #region Properties

        private List<TaxRateEntity> taxRateList;
        /// <summary>
        /// This taxRateList's body.
        /// </summary>
        [XmlArray("TaxRateIDs")]
        [XmlArrayItem("TaxRateID", Type = typeof(TaxRateEntity))]
        public TaxRateEntity[] TaxRateList
        {
            // Returns a copy, so editing the array leaves the stored list unchanged.
            get { return taxRateList.ToArray(); }
            set
            {
                // Rates already held and not in the new array are disposed before new ones are
                // added; a null array makes AddRange throw.
                taxRateList.ClearAndDispose<TaxRateEntity>(value);
                taxRateList.AddRange(value);
            }
        }

        /// <summary>
        /// Exposes the same copied array through the interface.
        /// </summary>
        ITaxRateEntity[] ITaxRateListEntity.TaxRateList
        {
            get { return TaxRateList; }
        }

        #endregion Properties

    }

    /// <summary>
    /// This class descibes a tax rate.<br/>
    /// This entity is used as input and output parameter for all tax rate related <see cref="Service"/><br/>
    /// The RBS.CommonApplicationServices part of data transfert object is <see cref="TaxRateEntity"/>.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("TaxRate")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class TaxRateEntity : ValnetiaEntity, ITaxRateEntity
    {
        internal TaxRateEntity()
        {
        }

        #region Properties

        /// <summary>
        /// Code is a non-nullable int and reads 0 when never set; Value is nullable, so a missing
        /// rate stays null rather than 0.
        /// </summary>
        private int code;
        /// <summary>
        /// Code of this taxRate.
        /// </summary>
        public int Code
        {
            get { return code; }
            set { code = value; }
        }

        private string name;
        /// <summary>
        /// Name of this taxRate.
        /// </summary>
        public String Name
        {
            get { return name; }
            set { name = value; }
        }

        private double? value;
        /// <summary>
        /// Value of this taxRate.
        /// </summary>
        public double? Value
        {
            // The this qualifier tells the field apart from the setter's value keyword, since they
            // share a name.
            get { return this.value; }
            set { this.value = value; }
        }

        /// <summary>
        /// Each rate carries its own country, so one list can hold rates for several countries.
        /// </summary>
        private string countryISOCode;

        /// <summary>
        /// Gets or sets the country ISO code of this TaxRate.
        /// </summary>
        /// <value>The country ISO code.</value>
        public string CountryISOCode
        {
            get { return countryISOCode; }
            set { countryISOCode = value; }
        }
        private string countryName;

        /// <summary>
        /// Gets or sets the name of the country of this TaxRate.
        /// </summary>
        /// <value>The name of the country.</value>
        public string CountryName
        {
            get { return countryName; }
            set { countryName = value; }
        }

        #endregion Properties
    }

    #endregion Entities

}
