using System;
using System.Configuration;
using FWBO_MELNELIN;

namespace MelnelinExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            using (new LocalWebServices("http://127.0.0.1:18081/"))
            {
                // What the VB6 program does: set the properties, then call the operations for company 1.
                CLSFW_MELNELIN melnelin = new CLSFW_MELNELIN();
                melnelin.appID = "example-app";
                melnelin.token = "example-token";
                melnelin.ConnectionString = ConfigurationManager.AppSettings["ConnectionString"];
                if (!melnelin.TestAuthentication(1))
                {
                    Console.WriteLine("Sign-in failed: " + melnelin.ErrorDetails);
                    return 1;
                }
                CLSFW_ITaxRateListEntity rates = melnelin.TaxRateGetList(1);
                for (int i = 0; i < rates.countRows(); i++)
                    Console.WriteLine("Tax rate " + rates.GetValue(i).Code + ": " + rates.GetValue(i).Name + " = " + rates.GetValue(i).Value);
                CLSFW_IShippingTypeListEntity types = melnelin.ShippingTypeGetList(1);
                for (int i = 0; i < types.countRows(); i++)
                    Console.WriteLine("Shipping type " + types.GetValue(i).Code + ": " + types.GetValue(i).Name);
                int id = melnelin.ProductImport("ART01", "", 1);
                Console.WriteLine("ProductImport: id " + id + ", status " + melnelin.StatusCode + " " + melnelin.ErrorDetails);
                return 0;
            }
        }
    }
}
