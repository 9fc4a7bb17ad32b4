// Example: the VB6 caller's part of FWBOMELNELIN (sign in, tax rates, shipping types, an item import) against the
// local stand-in of the e-commerce web services (stubs/LocalServices/ShopWebServices.cs), started on the address of
// the PelmeZa.Context setting; the item import then reports that no SQL Server is reachable.
// Usage: MelnelinExample.exe [token] [item]
using System;
using System.Configuration;
using FWBO_MELNELIN;
using LocalServices;
using SolraDex.Alyante.Security;

namespace MelnelinExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            using (var shop = new ShopWebServices(ConfigurationManager.AppSettings["PelmeZa.Context"]))
            {
                shop.TaxRates.Add(new[] { "22", "IVA 22%", "22" });
                shop.TaxRates.Add(new[] { "10", "IVA 10%", "10" });
                shop.ShippingTypes.Add(new[] { "3", "Corriere" });
                // What the VB6 program does: set the properties (the token as stored, encrypted), then call the operations for company 1.
                CLSFW_MELNELIN melnelin = new CLSFW_MELNELIN();
                melnelin.appID = shop.AppId;
                melnelin.token = new PasswordStorage().XOREncrypt(args.Length > 0 ? args[0] : shop.Token);
                melnelin.ConnectionString = ConfigurationManager.AppSettings["ConnectionString"];
                if (!melnelin.TestAuthentication(1))
                {
                    Console.WriteLine("Sign-in refused: " + melnelin.StatusCode + " " + melnelin.ErrorDetails);
                    return 1;
                }
                Console.WriteLine("Signed in as " + melnelin.appID);
                CLSFW_ITaxRateListEntity rates = melnelin.TaxRateGetList(1);
                for (int i = 0; i < rates.countRows(); i++)
                    Console.WriteLine("Tax rate " + rates.GetValue(i).Code + ": " + rates.GetValue(i).Name + " = " + rates.GetValue(i).Value);
                CLSFW_IShippingTypeListEntity types = melnelin.ShippingTypeGetList(1);
                for (int i = 0; i < types.countRows(); i++)
                    Console.WriteLine("Shipping type " + types.GetValue(i).Code + ": " + types.GetValue(i).Name);
                int id = melnelin.ProductImport(args.Length > 1 ? args[1] : "ART01", "", 1);
                Console.WriteLine("ProductImport: id " + id + ", status " + melnelin.StatusCode + " " + melnelin.ErrorDetails);
                CLSFW_MELNELIN other = new CLSFW_MELNELIN { appID = shop.AppId, token = new PasswordStorage().XOREncrypt("wrong-token") };
                other.TestAuthentication(1);
                Console.WriteLine("Wrong token: " + other.StatusCode + " " + other.ErrorDetails);
                return 0;
            }
        }
    }
}
