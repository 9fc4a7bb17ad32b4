// Written from the callers in this part (the original part of the table is missing): the web
// methods of the contracts that the table of InnerURLServices does not list. They take the same
// form as the others: the token, the method name and one entity (XML) posted to the page of the
// service.
using System.Collections;
using Ox.CommonApplicationServices;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.ProxyApplicationServices.Configuration
{
    internal static partial class InnerURLServices
    {
        private static void InitContractServices(Hashtable methods)
        {
            AddMethod<CampaignTrackingEntity>(methods, "CampaignTrackingGet", ServiceUrl("CampaignTrackingServices"));
            AddMethod(methods, "CampaignTrackingGetList", ServiceUrl("CampaignTrackingServices"), null);
            AddMethod<ImagesListIdEntity>(methods, "ImagesListDelete", ContextUrl.Url(ContextUrl.URL_Name_ImagesListServices));
            AddMethod<ImagesListEntity>(methods, "ImagesListAdd", ContextUrl.Url(ContextUrl.URL_Name_ImagesListServices));
            AddMethod(methods, "MobilePropertiesGetLogoUrl", ServiceUrl("MobilePropertiesServices"), null);
            AddMethod<OptionTypesEntity>(methods, "OptionTypesGet", ServiceUrl("OptionTypesServices"));
            AddMethod<OptionValuesEntity>(methods, "OptionValuesGet", ServiceUrl("OptionValuesServices"));
            AddMethod<OrderIdEntity>(methods, "OrderRequestPayment", ContextUrl.Url(ContextUrl.URL_Name_OrderServices));
            AddMethod<OrderEntity>(methods, "OrderUpdateTransportInfo", ContextUrl.Url(ContextUrl.URL_Name_OrderServices));
            AddMethod<ProductOptionLayoutEntity>(methods, "ProductOptionLayoutUpdate", ServiceUrl("ProductOptionLayoutService"));
            AddMethod<OrderIdEntity>(methods, "GetOrderProgressStateLogs", ServiceUrl("ProgressStateLogServices"));
            AddMethod<QuotationListEntity>(methods, "QuotationCount", ServiceUrl("QuotationServices"));
            AddMethod<QuotationIdEntity>(methods, "QuotationDelete", ServiceUrl("QuotationServices"));
            AddMethod<QuotationIdEntity>(methods, "QuotationGet", ServiceUrl("QuotationServices"));
            AddMethod<QuotationIdEntity>(methods, "QuotationGetDetails", ServiceUrl("QuotationServices"));
            AddMethod<QuotationListEntity>(methods, "QuotationGetList", ServiceUrl("QuotationServices"));
            AddMethod<QuotationIdEntity>(methods, "QuotationGetMoreDetails", ServiceUrl("QuotationServices"));
            AddMethod<QuotationSummaryListEntity>(methods, "QuotationGetSummaryList", ServiceUrl("QuotationServices"));
        }

        /// <summary>The page of a service on the current server (httpservices/NAME.aspx, as in ContextUrl).</summary>
        private static string ServiceUrl(string service)
        {
            return ContextUrl.CurrentServerName + "httpservices/" + service + ".aspx";
        }

        private static void AddMethod<T>(Hashtable methods, string name, string url)
        {
            AddMethod(methods, name, url, new WebPropertyInfos<T>());
        }

        private static void AddMethod(Hashtable methods, string name, string url, WebPropertyInfos propertyInfos)
        {
            WebMethodInfo webMethodInfo = new WebMethodInfo(name, url, propertyInfos, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }
    }
}
