// The main COM class of the library (missing from the code base), written from its interface
// IFWBO_MELNELIN and the types beside it: each operation signs in to the e-shop web services with
// appID and token (the SDK of part 066_Ox), reads what it sends from the company's SQL Server
// database (ConnectionString), and reports its outcome through StatusCode and ErrorDetails.
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using Dapper;
using Dapper.Contrib.Extensions;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using SolraDex.Alyante.Security;

namespace FWBO_MELNELIN
{
    [Guid(CLSFW_MELNELIN.ClassId)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLSFW_MELNELIN : IFWBO_MELNELIN
    {
        public const string ClassId = "e806867e-aae9-4def-8dec-d523e934108c";
        public const string InterfaceId = "00f4a3ad-c365-4aa1-adfd-bb641910edfb";

        public string ConnectionString { get; set; }
        public int StatusCode { get; set; }
        public string ErrorDetails { get; set; }
        public string appID { get; set; }
        /// <summary>The token may be stored encrypted (PasswordStorage); it is decrypted before the sign-in.</summary>
        public string token { get; set; }
        /// <summary>Orders dated from this day on are read by OrderGetMoreDetails.</summary>
        public string DateRif { get; set; }

        public bool TestAuthentication(int ditta)
        {
            return SignIn() != null;
        }

        public int UserImport(string login, int ditta)
        {
            return Call(identity => PelmeZaHelpers.NewServices<IUserApplicationService>().UserImport(identity, ReadUser(login, ditta)));
        }

        public int ProductImport(string codicearticolo, string opzione, int ditta)
        {
            return Call(identity => PelmeZaHelpers.NewServices<IProductApplicationService>().ProductImport(identity, ReadProduct(codicearticolo, opzione, ditta)));
        }

        public void ProductCharacteristicsUpdate(string codicearticolo, string opzione, int ditta)
        {
            Call(identity => PelmeZaHelpers.NewServices<IProductCharacteristicsApplicationService>().ProductCharacteristicsUpdate(identity, ReadCharacteristics(codicearticolo, opzione, ditta)));
        }

        public void ProductUpdateQuantityInStock(string codicearticolo, string opzione, int ditta)
        {
            Call(identity =>
            {
                IProductEntity product = EntityFactories.ProductFactory.NewProductEntity();
                product.ItemSKU = codicearticolo;
                product.QuantityInStock = EntityFactories.ProductFactory.NewQuantityEntity();
                product.QuantityInStock.Value = ReadQuantityInStock(codicearticolo, opzione, ditta);
                product.QuantityInStock.Append = false;
                return PelmeZaHelpers.NewServices<IProductApplicationService>().ProductUpdateQuantityInStock(identity, product);
            });
        }

        public CLSFW_ITaxRateListEntity TaxRateGetList(int ditta)
        {
            CLSFW_ITaxRateListEntity list = new CLSFW_ITaxRateListEntity();
            Call(identity =>
            {
                IDataResult<ITaxRateListEntity> result = PelmeZaHelpers.NewServices<ITaxRateApplicationService>().TaxRateGetList(identity);
                if (!result.IsError)
                    foreach (ITaxRateEntity rate in result.Data.TaxRateList)
                        list.Add(new CLSFW_ITaxRateEntity { Code = rate.Code, Name = rate.Name, Value = rate.Value ?? 0 });
                return result;
            });
            return list;
        }

        public CLSFW_IShippingTypeListEntity ShippingTypeGetList(int ditta)
        {
            CLSFW_IShippingTypeListEntity list = new CLSFW_IShippingTypeListEntity();
            Call(identity =>
            {
                IDataResult<IShippingTypeListEntity> result = PelmeZaHelpers.NewServices<IShippingTypeApplicationService>().ShippingTypeGetList(identity);
                if (!result.IsError)
                    foreach (IShippingTypeEntity type in result.Data.ShippingTypeList)
                        list.Add(new CLSFW_IShippingTypeEntity { Code = type.OxId ?? 0, Name = type.Name });
                return result;
            });
            return list;
        }

        /// <summary>
        /// Reads the orders dated from DateRif until now, with all their details, into table GM54_DECORDINI:
        /// one row per order line, which repeats the order's data.
        /// </summary>
        public void OrderGetMoreDetails(int ditta)
        {
            Call(identity =>
            {
                IOrderApplicationService orders = PelmeZaHelpers.NewServices<IOrderApplicationService>();
                IOrderListEntity filter = EntityFactories.OrderFactory.NewOrderListEntity();
                if (!String.IsNullOrEmpty(DateRif))
                {
                    filter.OrderDateStart = Convert.ToDateTime(DateRif, CultureInfo.GetCultureInfo("it-IT"));
                    filter.OrderDateEnd = DateTime.Now;
                }
                IDataResult<IOrderListEntity> list = orders.OrderGetList(identity, filter);
                if (list.IsError)
                    return list;
                List<CLSFW_DuGM54_DECORDINI> rows = new List<CLSFW_DuGM54_DECORDINI>();
                IResult last = list;
                foreach (IOrderIdEntity id in list.Data.OrderList)
                {
                    IDataResult<IOrderEntity> order = orders.OrderGetMoreDetails(identity, id);
                    if (order.IsError)
                        return order;
                    rows.AddRange(ToRows(order.Data, ditta));
                    last = order;
                }
                WriteOrderRows(ditta, rows);
                return last;
            });
        }

        /// <summary>Signs in with appID and token; null (with StatusCode and ErrorDetails set) when refused.</summary>
        private IWSIdentity SignIn()
        {
            try
            {
                IDataResult<IWSIdentity> result = PelmeZaHelpers.Authentication(appID, token == null ? null : new PasswordStorage().XORDecrypt(token));
                SetStatus(result);
                return result.IsError ? null : result.Data;
            }
            catch (Exception ex)
            {
                SetError(ex);
                return null;
            }
        }

        /// <summary>Signs in, runs the call and keeps its outcome; returns its number (0 when it fails).</summary>
        private int Call(Func<IWSIdentity, IResult> call)
        {
            IWSIdentity identity = SignIn();
            if (identity == null)
                return 0;
            try
            {
                IResult result = call(identity);
                SetStatus(result);
                IDataResult<int> number = result as IDataResult<int>;
                return number != null && !result.IsError ? number.Data : 0;
            }
            catch (Exception ex)
            {
                SetError(ex);
                return 0;
            }
        }

        private void SetStatus(IResult result)
        {
            StatusCode = result.StatusCode;
            ErrorDetails = result.IsError ? result.ErrorDetails : String.Empty;
        }

        private void SetError(Exception ex)
        {
            StatusCode = StatusCodeHelper.Error;
            ErrorDetails = ex.Message;
        }

        #region SQL Server

        /// <summary>The customer of the company whose e-mail is the login.</summary>
        private IUserEntity ReadUser(string login, int ditta)
        {
            IDictionary<string, object> row = QueryRow(
                "SELECT CG16_RAGSOANAG, CG16_NOME, CG16_COGNOME, CG16_INDIRIZZO, CG16_CAP, CG16_CITTA, CG16_PROV, CG16_TEL1NUM, CG16_PARTIVA, CG16_CODFISCALE " +
                "FROM CG16_ANAGGEN INNER JOIN CG44_CLIFOR ON CG44_CODICE_CG16 = CG16_CODICE " +
                "WHERE CG44_DITTA_CG18 = @ditta AND CG16_INDEMAIL = @login",
                new { ditta, login }, "The customer " + login + " was not found.");
            IUserEntity user = EntityFactories.UserFactory.NewUserEntity();
            user.Email = login;
            user.Company = Text(row, "CG16_RAGSOANAG");
            user.FirstName = Text(row, "CG16_NOME");
            user.LastName = Text(row, "CG16_COGNOME");
            user.BillingAddress = Text(row, "CG16_INDIRIZZO");
            user.BillingZipCode = Text(row, "CG16_CAP");
            user.BillingCity = Text(row, "CG16_CITTA");
            user.BillingState = Text(row, "CG16_PROV");
            user.BillingPhone = Text(row, "CG16_TEL1NUM");
            user.VATNumber = Text(row, "CG16_PARTIVA");
            user.FiscalCode = Text(row, "CG16_CODFISCALE");
            return user;
        }

        /// <summary>The item with the description of its option.</summary>
        private IProductEntity ReadProduct(string codicearticolo, string opzione, int ditta)
        {
            IDictionary<string, object> row = QueryRow(
                "SELECT MG87_DESCART, MG87_DESCARTEST FROM MG66_ANAGRART " +
                "LEFT OUTER JOIN MG87_ARTDESC ON MG66_DITTA_CG18 = MG87_DITTA_CG18 AND MG66_CODART = MG87_CODART_MG66 " +
                "AND MG87_OPZIONE_MG5E = @opzione AND MG87_LINGUA_MG52 = '' " +
                "WHERE MG66_DITTA_CG18 = @ditta AND MG66_CODART = @codicearticolo",
                new { ditta, codicearticolo, opzione = opzione ?? "" }, "The item " + codicearticolo + " was not found.");
            IProductEntity product = EntityFactories.ProductFactory.NewProductEntity();
            product.ItemSKU = codicearticolo;
            product.Name = Text(row, "MG87_DESCART");
            product.Description = Text(row, "MG87_DESCARTEST");
            return product;
        }

        /// <summary>The item's classification (family, sub-family, group, sub-group, brand) and its option.</summary>
        private ICharacteristicsEntity ReadCharacteristics(string codicearticolo, string opzione, int ditta)
        {
            IDictionary<string, object> row = QueryRow(
                "SELECT MG66_FAM_MG53, MG66_SFAM_MG54, MG66_GRUPPO_MG55, MG66_SGRUPPO_MG56, MG66_MARCA_MG64 FROM MG66_ANAGRART " +
                "WHERE MG66_DITTA_CG18 = @ditta AND MG66_CODART = @codicearticolo",
                new { ditta, codicearticolo }, "The item " + codicearticolo + " was not found.");
            ICharacteristicsEntity characteristics = EntityFactories.CharacteristicFactory.NewCharacteristicsEntity();
            characteristics.ItemSKU = codicearticolo;
            AddCharacteristic(characteristics, "Famiglia", Text(row, "MG66_FAM_MG53"));
            AddCharacteristic(characteristics, "Sottofamiglia", Text(row, "MG66_SFAM_MG54"));
            AddCharacteristic(characteristics, "Gruppo", Text(row, "MG66_GRUPPO_MG55"));
            AddCharacteristic(characteristics, "Sottogruppo", Text(row, "MG66_SGRUPPO_MG56"));
            AddCharacteristic(characteristics, "Marca", Text(row, "MG66_MARCA_MG64"));
            AddCharacteristic(characteristics, "Opzione", opzione);
            return characteristics;
        }

        /// <summary>The effective stock of the item's option in the company this year, over all its depots.</summary>
        private int ReadQuantityInStock(string codicearticolo, string opzione, int ditta)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            {
                decimal? quantity = connection.ExecuteScalar<decimal?>(
                    "SELECT SUM(MG7I_QGIACEFF) FROM MG7G_PROGQTAVARIREF INNER JOIN MG7I_PROGQTAVARI ON MG7G_ID_MG7I = MG7I_ID " +
                    "WHERE MG7G_DITTA_CG18 = @ditta AND MG7G_CODART_MG66 = @codicearticolo AND MG7G_OPZIONE_MG5E = @opzione AND MG7G_ANNO = @anno",
                    new { ditta, codicearticolo, opzione = opzione ?? "", anno = DateTime.Today.Year });
                return (int)(quantity ?? 0);
            }
        }

        /// <summary>Writes the rows of the orders that the table does not hold yet.</summary>
        private void WriteOrderRows(int ditta, IList<CLSFW_DuGM54_DECORDINI> rows)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            {
                connection.Open();
                foreach (IGrouping<int?, CLSFW_DuGM54_DECORDINI> order in rows.GroupBy(r => r.GM54_OROXID))
                {
                    if (connection.ExecuteScalar<int>("SELECT COUNT(*) FROM GM54_DECORDINI WHERE GM54_DITTA_CG18 = @ditta AND GM54_OROXID = @oxid",
                        new { ditta, oxid = order.Key }) > 0)
                        continue;
                    foreach (CLSFW_DuGM54_DECORDINI row in order)
                        connection.Insert(row);
                }
            }
        }

        private IDictionary<string, object> QueryRow(string sql, object parameters, string notFound)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            {
                IDictionary<string, object> row = connection.Query(sql, parameters).Cast<IDictionary<string, object>>().FirstOrDefault();
                if (row == null)
                    throw new InvalidOperationException(notFound);
                return row;
            }
        }

        private static string Text(IDictionary<string, object> row, string column)
        {
            object value = row[column];
            return value == null || value is DBNull ? null : value.ToString().Trim();
        }

        private static void AddCharacteristic(ICharacteristicsEntity characteristics, string name, string value)
        {
            if (String.IsNullOrEmpty(value))
                return;
            ICharacteristicEntity characteristic = EntityFactories.CharacteristicFactory.NewCharacteristicEntity();
            characteristic.Name = name;
            characteristic.Values = new[] { value };
            characteristics.Add(characteristic);
        }

        #endregion

        /// <summary>One row per order line (one row with the order alone when it has no lines).</summary>
        private static List<CLSFW_DuGM54_DECORDINI> ToRows(IOrderEntity order, int ditta)
        {
            List<CLSFW_DuGM54_DECORDINI> rows = new List<CLSFW_DuGM54_DECORDINI>();
            IOrderDetailEntity[] details = order.OrderDetails ?? new IOrderDetailEntity[0];
            foreach (IOrderDetailEntity detail in details.Length == 0 ? new IOrderDetailEntity[] { null } : details)
            {
                CLSFW_DuGM54_DECORDINI row = new CLSFW_DuGM54_DECORDINI
                {
                    GM54_DITTA_CG18 = ditta,
                    GM54_INDGESTIONE = 0,
                    GM54_ORDATE = order.Date.HasValue ? order.Date.Value.ToString("s", CultureInfo.InvariantCulture) : null,
                    GM54_OROXID = order.OxId,
                    GM54_USEMAIL = order.UserEmail,
                    GM54_USOXID = order.UserOxID,
                    GM54_BITITLE = order.BillingTitle,
                    GM54_BIFIRSTNAME = order.BillingFirstName,
                    GM54_BILASTNAME = order.BillingLastName,
                    GM54_BICOMPANY = order.BillingCompany,
                    GM54_BIFLOOR = order.BillingAddressFloor,
                    GM54_BIRESIDENCE = order.BillingAddressBuilding,
                    GM54_BISTREET = order.BillingAddressStreet,
                    GM54_BIOTHERINFO = order.BillingAddressOtherInfo,
                    GM54_BIZIPCODE = order.BillingZipCode,
                    GM54_BICITY = order.BillingCity,
                    GM54_BISTATE = order.BillingState,
                    GM54_BICOUNTRYCODE = order.BillingCountryISOCode,
                    GM54_BICOUNTRYNAME = order.BillingCountryName,
                    GM54_BIPHONE = order.BillingPhone,
                    GM54_BIPHONE2 = order.BillingCellPhone,
                    GM54_BIFAX = order.BillingFax,
                    GM54_COVATNUMBER = order.CompanyVATNumber,
                    GM54_SHCOMPANY = order.ShippingCompany,
                    GM54_SHTITLE = order.ShippingTitle,
                    GM54_SHFIRSTNAME = order.ShippingFirstName,
                    GM54_SHLASTNAME = order.ShippingLastName,
                    GM54_SHSTREET = order.ShippingAddressStreet,
                    GM54_SHOTHERINFO = order.ShippingAddressOtherInfo,
                    GM54_SHZIPCODE = order.ShippingZipCode,
                    GM54_SHCITY = order.ShippingCity,
                    GM54_SHSTATE = order.ShippingState,
                    GM54_SHCOUNTRYCODE = order.ShippingCountryISOCode,
                    GM54_SHCOUNTRYNAME = order.ShippingCountryName,
                    GM54_SHPHONE = order.ShippingPhone,
                    GM54_SHINFOS = order.ShippingInfo,
                    GM54_ORVATINCLUDED = Flag(order.VATIncluded),
                    GM54_ECINCLUDED = Flag(order.EcoTaxIncluded),
                    GM54_ORTOTAL = order.SubTotalNet,
                    GM54_ORTOTDISCOUNTED = order.SubTotalNetDiscounted,
                    GM54_DIRATE = order.GlobalDiscountRate,
                    GM54_DIAMOUNT = order.GlobalDiscountAmount,
                    GM54_ORTOTALTAX = order.SubTotalVAT,
                    GM54_SHMETHODNAME = order.ShippingMethodName,
                    GM54_SHTAXRATE = order.ShippingTaxRate,
                    GM54_SHPRICETAXESCL = order.ShippingPriceTaxExcl,
                    GM54_SHPRICETAXINCL = order.ShippingPriceTaxIncl,
                    GM54_SHVATAMOUNT = order.ShippingVATAmount,
                    GM54_ORNETAMOUNTDUE = order.NetAmountDue,
                    GM54_ECAMOUNTTAXINCL = order.EcoTaxAmountTaxIncl,
                    GM54_ORTOTWEIGHT = order.TotalWeight,
                    GM54_ORLANGUAGE = order.Language,
                    GM54_PANAME = order.PaymentMethodName,
                    GM54_PASTATUS = order.PaymentStatusCode,
                    GM54_PADATE = order.PaymentStatusLastModifiedDate.HasValue ? order.PaymentStatusLastModifiedDate.Value.ToString("s", CultureInfo.InvariantCulture) : null,
                    GM54_ORREMIPADDRESS = order.RemoteIPAddr,
                    GM54_ORINSTRUCTION = order.SpecialInstructions,
                    GM54_ORINTERNATIONALNOTE = order.InternalNote,
                    GM54_SHTRACKINGNUMBER = order.TrackingNumber,
                    GM54_ORDERDATE = order.Date,
                    GM54_PAYMENTDATE = order.PaymentStatusLastModifiedDate,
                    GM54_LASTUPDATEWSDATE = DateTime.Now
                };
                if (detail != null)
                {
                    row.GM54_ITOXID = detail.ItemOxID;
                    row.GM54_ITORIGINALCODE = detail.ItemSKUOriginal;
                    row.GM54_ITNAME = detail.ItemName;
                    row.GM54_ITQUANTITY = detail.Quantity;
                    row.GM54_ITGROSSPRICE = detail.GrossPrice;
                    row.GM54_ITGROSSAMOUNT = detail.GrossAmount;
                    row.GM54_ITTAXRATE = detail.TaxRate;
                    row.GM54_ITDISCOUNTRATE = detail.DiscountRate;
                    row.GM54_ITNETPRICE = detail.NetPrice;
                    row.GM54_ITNETAMOUNT = detail.NetAmount;
                    row.GM54_ITVATAMOUNT = detail.VATAmount;
                    row.GM54_ITECOTAXVALTACINCL = detail.EcoTaxValueTaxIncl;
                    row.GM54_ITDISCOUNTCOUPON = detail.DiscountCoupon;
                }
                rows.Add(row);
            }
            return rows;
        }

        private static byte? Flag(bool? value)
        {
            return value.HasValue ? (byte?)(value.Value ? 1 : 0) : null;
        }
    }
}
