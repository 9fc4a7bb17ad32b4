/*
 * Defines the data shapes the program exchanges: a Dapper.Contrib-mapped record for the
 * GM54_DECORDINI table, and three COM-visible entities for shipping types, a list of shipping
 * types and tax rates. The table record is a flat set of auto-properties, so Dapper matches
 * columns to properties by name, and nullable types carry SQL NULLs. The COM classes pair a fixed
 * Guid attribute with ClassInterfaceType.None, so COM callers reach them only through the
 * interfaces they implement. The list entity holds shipping type entities that callers fill with
 * Add and read back with countRows and GetValue.
 */
using Dapper;
using Dapper.Contrib.Extensions;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using SolraDex.Alyante.Security;

namespace FWBO_MELNELIN
{
    #region Tabelle e tipi di ritorno

    /// <summary>
    /// Dapper.Contrib uses this attribute as the table name in the statements it generates, and
    /// property names must stay equal to the column names for the mapping to work in both
    /// directions.
    /// </summary>
    [Table("GM54_DECORDINI")]
    public class CLSFW_DuGM54_DECORDINI : IDuGM54_DECORDINI
    {
        /// <summary>
        /// Non-nullable int and Byte properties hold 0 until a value is set, unlike the int? and
        /// byte? properties below, which stay null.
        /// </summary>
        public int GM54_DITTA_CG18 { get; set; }
        public Byte GM54_INDGESTIONE { get; set; }
        public string GM54_ORDATE { get; set; }
        public int? GM54_OROXID { get; set; }

        public string GM54_USEMAIL { get; set; }
        public int? GM54_USOXID { get; set; }

        public string GM54_BITITLE { get; set; }
        public string GM54_BIFIRSTNAME { get; set; }
        public string GM54_BILASTNAME { get; set; }
        public string GM54_BICOMPANY { get; set; }
        public string GM54_BIFLOOR { get; set; }
        public string GM54_BIRESIDENCE { get; set; }
        public string GM54_BISTREET { get; set; }
        public string GM54_BIOTHERINFO { get; set; }
        public string GM54_BIZIPCODE { get; set; }
        public string GM54_BICITY { get; set; }
        public string GM54_BISTATE { get; set; }
        public string GM54_BICOUNTRYCODE { get; set; }
        public string GM54_BICOUNTRYNAME { get; set; }
        public string GM54_BIPHONE { get; set; }
        public string GM54_BIPHONE2 { get; set; }
        public string GM54_BIFAX { get; set; }
        public string GM54_COVATNUMBER { get; set; }

        public string GM54_SHCOMPANY { get; set; }
        public string GM54_SHTITLE { get; set; }
        public string GM54_SHFIRSTNAME { get; set; }
        public string GM54_SHLASTNAME { get; set; }
        public string GM54_SHSTREET { get; set; }
        public string GM54_SHOTHERINFO { get; set; }
        public string GM54_SHZIPCODE { get; set; }
        public string GM54_SHCITY { get; set; }
        public string GM54_SHSTATE { get; set; }
        public string GM54_SHCOUNTRYCODE { get; set; }
        public string GM54_SHCOUNTRYNAME { get; set; }
        public string GM54_SHPHONE { get; set; }
        public string GM54_SHINFOS { get; set; }

        public byte? GM54_ORVATINCLUDED { get; set; }
        public byte? GM54_ECINCLUDED { get; set; }
        /// <summary>
        /// Amounts and rates are double?, so a missing column value stays null rather than becoming
        /// 0.
        /// </summary>
        public double? GM54_ORTOTAL { get; set; }
        public double? GM54_ORTOTDISCOUNTED { get; set; }
        public double? GM54_DIRATE { get; set; }
        public double? GM54_DIAMOUNT { get; set; }
        public double? GM54_ORTOTALTAX { get; set; }
        public string GM54_SHMETHODNAME { get; set; }
        public double? GM54_SHTAXRATE { get; set; }
        public double? GM54_SHPRICETAXESCL { get; set; }
        public double? GM54_SHPRICETAXINCL { get; set; }
        public double? GM54_SHVATAMOUNT { get; set; }
        public double? GM54_ORNETAMOUNTDUE { get; set; }
        public double? GM54_ECAMOUNTTAXINCL { get; set; }
        public int? GM54_ORTOTWEIGHT { get; set; }
        public string GM54_ORLANGUAGE { get; set; }
        public string GM54_PANAME { get; set; }
        public int? GM54_PASTATUS { get; set; }
        public string GM54_PADATE { get; set; }
        public string GM54_ORREMIPADDRESS { get; set; }
        public string GM54_ORINSTRUCTION { get; set; }
        public string GM54_ORINTERNATIONALNOTE { get; set; }

        public string GM54_SHTRACKINGNUMBER { get; set; }

        /// <summary>
        /// These item-level columns share the same row as the order-level columns above.
        /// </summary>
        public int? GM54_ITOXID { get; set; }
        public string GM54_ITORIGINALCODE { get; set; }
        public string GM54_ITNAME { get; set; }
        public int? GM54_ITQUANTITY { get; set; }
        public double? GM54_ITGROSSPRICE { get; set; }
        public double? GM54_ITGROSSAMOUNT { get; set; }
        public double? GM54_ITTAXRATE { get; set; }
        public double? GM54_ITDISCOUNTRATE { get; set; }
        public double? GM54_ITNETPRICE { get; set; }
        public double? GM54_ITNETAMOUNT { get; set; }
        public double? GM54_ITVATAMOUNT { get; set; }
        public double? GM54_ITECOTAXVALTACINCL { get; set; }
        public string GM54_ITDISCOUNTCOUPON { get; set; }
        /// <summary>
        /// DateTime? columns map straight to SQL date values and sit alongside the string-typed
        /// date columns above.
        /// </summary>
        public System.DateTime? GM54_ORDERDATE { get; set; }
        public System.DateTime? GM54_PAYMENTDATE { get; set; }


        public System.DateTime? GM54_LASTUPDATEWSDATE { get; set; }
    }

    /// <summary>
    /// The Guid must equal ClassId below. ClassInterfaceType.None stops a class interface from
    /// being generated, so COM clients bind through IIShippingTypeEntity.
    /// </summary>
    [Guid("4e77a4a7-0b2a-4f49-a994-a1410af2807a")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLSFW_IShippingTypeEntity : IIShippingTypeEntity
    {
        /// <summary>
        /// Kept as string constants so code can read the identifiers; ClassId repeats the Guid
        /// attribute value.
        /// </summary>
        public const string ClassId = "4e77a4a7-0b2a-4f49-a994-a1410af2807a";
        public const string InterfaceId = "e9885f1f-46ce-4b1b-b358-6c792389dd00";

        public int Code { get; set; }

        public string Name { get; set; }
    }

    [Guid("c5474ba5-5b2e-4a8c-9cde-77a7224a0e96")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLSFW_IShippingTypeListEntity : IIShippingTypeListEntity
    {
        public const string ClassId = "c5474ba5-5b2e-4a8c-9cde-77a7224a0e96";
        public const string InterfaceId = "dd7b5aad-465c-4822-a742-47fbca208eb2";

        /// <summary>
        /// COM callers never see this list and reach its items only through Add, countRows and
        /// GetValue.
        /// </summary>
        List<CLSFW_IShippingTypeEntity> ListShType;

        /// <summary>
        /// The list is created here so a new instance is ready for Add, and countRows returns 0
        /// while it is empty.
        /// </summary>
        public CLSFW_IShippingTypeListEntity()
        {
            ListShType = new List<CLSFW_IShippingTypeEntity>();
        }

        public void Add(CLSFW_IShippingTypeEntity value)
        {
            ListShType.Add(value);
        }

        public int countRows()
        {
            return ListShType.Count;
        }

        /// <summary>
        /// The index is zero-based and valid from 0 to countRows() - 1, and List indexing throws
        /// ArgumentOutOfRangeException outside that range. For example, after two Add calls
        /// GetValue(1) returns the second entity and GetValue(2) throws.
        /// </summary>
        public CLSFW_IShippingTypeEntity GetValue(int index)
        {
            return ListShType[index];
        }
    }

    /// <summary>
    /// Uses the same COM layout as the shipping type entity, with Value holding the rate as a
    /// double.
    /// </summary>
    [Guid("fed8793d-99fd-46d6-9175-742c36dd70a8")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLSFW_ITaxRateEntity : IITaxRatetEntity
    {
        public const string ClassId = "fed8793d-99fd-46d6-9175-742c36dd70a8";
        public const string InterfaceId = "0bb484d2-da50-417b-9639-265745386bd9";

        public int Code { get; set; }

        public string Name { get; set; }

        public double Value { get; set; }
    }



    #endregion

}
