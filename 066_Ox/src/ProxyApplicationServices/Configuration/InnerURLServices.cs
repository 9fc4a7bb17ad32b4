/*
 * Keeps one table that maps remote service method names to WebMethodInfo entries, each holding a
 * URL, an entity descriptor and form sending, and uses it to send calls as HTTP form posts. The
 * table and the descriptor fields are filled once, when the class is first used, by Init and the
 * helper methods it calls for groups of related names. CallMethodService builds a post from an
 * optional appid, the token, the method name and XML-serialized values, then turns the reply into
 * a ResultService subtype through Deserialize, mapping failures to status 500. After each call a
 * shared counter may reset a sleep that slows later calls.
 */
using Ox.CommonApplicationServices;
using Ox.Framework.Sys.Network.HTTPTransport.Utils;
using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices.Resources;
using Ox.Sys;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using System.Threading;

namespace Ox.ProxyApplicationServices.Configuration
{
    internal static partial class InnerURLServices
    {
        /// <summary>
        /// Built by Init() inside the field initializer, so the whole table is filled on first use
        /// of the class. Init also assigns every _P_ field below. Static initializers run in
        /// textual order, so none of those fields may get an initializer of its own, or it would
        /// overwrite the value Init stored.
        /// </summary>
        private static Hashtable _WebMethods = Hashtable.Synchronized(InnerURLServices.Init());
        /// <summary>
        /// Descriptor registered with DiscountRuleLinkToProductPriceUpdate. It is built with a null
        /// first argument, ServicePropertyOptions.None and ModeSendValue.Form. The other
        /// discount-rule descriptors and the bundle, characteristics, module, account identity and
        /// tax-rate descriptors are built the same way. Most other descriptors in this class use
        /// the parameterless constructor instead.
        /// </summary>
        private static WebPropertyInfos<DiscountRuleLinkToProductPriceEntity> _P_DiscountRuleProductPropertiesService;
        /// <summary>
        /// Registered with DiscountRuleCustomPriceUpdate on the shared discount-rule URL.
        /// </summary>
        private static WebPropertyInfos<DiscountRuleCustomPriceEntity> _P_DiscountRuleCustomPropertiesPriceService;
        /// <summary>
        /// Registered with DiscountRuleProductFamilyCustomPriceUpdate on the same discount-rule
        /// URL.
        /// </summary>
        private static WebPropertyInfos<DiscountRuleProductFamilyCustomPriceEntity> _P_DiscountRuleProductFamilyCustomPricePropertiesService;
        /// <summary>
        /// The id descriptor for discount rules, registered with DiscountRuleDelete.
        /// </summary>
        private static WebPropertyInfos<DiscountRuleIdEntity> _P_DiscountRuleIdPropertiesService;
        /// <summary>
        /// Registered with DiscountRuleUpdateComputeMode. The field name lacks the Service suffix
        /// of its neighbours, but it is filled in the same helper as they are.
        /// </summary>
        private static WebPropertyInfos<DiscountRuleComputeModeEntity> _P_DiscountRuleComputeModeEntity;
        /// <summary>
        /// Registered with ProductUpdateBundledItems, the one method placed on the
        /// "URL_ProductBundleServices" key.
        /// </summary>
        private static WebPropertyInfos<BundleEntity> _P_BundlesPropertiesService;
        /// <summary>
        /// Registered with ProductRemoteURLUpdate. Unlike the bundle and characteristics
        /// descriptors next to it, this one is built with the parameterless constructor.
        /// </summary>
        private static WebPropertyInfos<ProductRemoteURLEntity> _P_ProductRemoteURLEntityService;
        /// <summary>
        /// Registered with ProductCharacteristicsUpdate, the one method on the characteristics URL
        /// key.
        /// </summary>
        private static WebPropertyInfos<CharacteristicsEntity> _P_CharacteristicsPropertiesService;
        /// <summary>
        /// Registered with ModulesGet. Its type argument is the account modules type itself rather
        /// than an id or entity type.
        /// </summary>
        private static WebPropertyInfos<OxAccountModules> _P_ModuleInfoPropertiesService;
        /// <summary>
        /// Registered with AccountPropertiesGet on the account identity URL key.
        /// </summary>
        private static WebPropertyInfos<OxAccountIdentityProperties> _P_AccountIdentityPropertiesService;
        /// <summary>
        /// The full packaging descriptor, registered with ProductUpdatePackaging.
        /// </summary>
        private static WebPropertyInfos<ProductPackagingEntity> _P_ProductPackagingEntityService;
        /// <summary>
        /// The per-price packaging descriptor, registered with ProductDeletePackaging. It goes to
        /// the same URL key as the update, so the two calls are told apart by their Method field.
        /// </summary>
        private static WebPropertyInfos<ProductPackagingPerPriceEntity> _P_ProductPackagingPerPriceEntity;
        /// <summary>
        /// Registered with TaxRateGetList, the one method on the tax-rate URL key.
        /// </summary>
        private static WebPropertyInfos<TaxRateListEntity> _P_TaxRateListEntityService;
        /// <summary>
        /// Registered with ProductWebBlockUpdate. It is built with the parameterless constructor.
        /// </summary>
        private static WebPropertyInfos<ProductWebBlockEntity> _P_ProductWebBlockEntityService;
        /// <summary>
        /// This field lacks the _P_ prefix of its neighbours. InitProductAttributeServices fills it
        /// the same way as the others, and it is registered with ProductAttributesUpdate.
        /// </summary>
        private static WebPropertyInfos<ProductAttributesEntity> _ProductAttributesEntityService;
        private static WebPropertyInfos<ImagesListEntity> _P_ImagesListService;
        private static WebPropertyInfos<ImagesListIdEntity> _P_ImagesListIdService;
        /// <summary>
        /// Single progress state descriptor, registered with ProgressStateGet.
        /// </summary>
        private static WebPropertyInfos<ProgressStateEntity> _P_ProgressStateEntityService;
        /// <summary>
        /// List descriptor, registered with ProgressStateGetList on the same URL key as
        /// ProgressStateGet.
        /// </summary>
        private static WebPropertyInfos<ProgressStateListEntity> _P_ProgressStateListEntityService;
        /// <summary>
        /// Single shipping type descriptor, registered with ShippingTypeGet.
        /// </summary>
        private static WebPropertyInfos<ShippingTypeEntity> _P_ShippingTypeEntityService;
        /// <summary>
        /// List descriptor, registered with ShippingTypeGetList on the same shipping URL key.
        /// </summary>
        private static WebPropertyInfos<ShippingTypeListEntity> _P_ShippingTypeListEntityService;
        /// <summary>
        /// One instance is handed to SalesRepAdd, SalesRepImport and SalesRepUpdate. Changing how
        /// it is built here changes what all three entries hold.
        /// </summary>
        private static WebPropertyInfos<SalesRepEntity> _P_SalesRepEntityService;
        /// <summary>
        /// Handed to both SalesRepGet and SalesRepDelete, which send only the sales rep id.
        /// </summary>
        private static WebPropertyInfos<SalesRepIdEntity> _P_SalesRepIdEntityService;
        /// <summary>
        /// Registered with SalesRepGetList.
        /// </summary>
        private static WebPropertyInfos<SalesRepListEntity> _P_SalesRepListEntityService;
        /// <summary>
        /// Call count at the last delay evaluation, compared with _Counter.Count in
        /// CallMethodService.
        /// </summary>
        private static int _CountEvaluation;
        /// <summary>
        /// Count at which the first delay evaluation is made. Calls 1 to 19 never trigger one, so
        /// _Delay keeps its initial 0 for those calls.
        /// </summary>
        private const int cst_MinEvaluation = 20;
        /// <summary>
        /// Counts calls and supplies the average that the throttle compares with 5 seconds. Its
        /// initializer runs after the one for _WebMethods, which does not matter, because Init
        /// never reads or writes the counter.
        /// </summary>
        private static TimeCounter _Counter = TimeCounter.Synchronize(new TimeCounter());
        /// <summary>
        /// Sleep in milliseconds applied after each call. It changes only when an evaluation finds
        /// an average above 5 seconds.
        /// </summary>
        private static int _Delay = 0;
        private const int cst_MaxCallWebService = 5;
        /// <summary>
        /// Once the first evaluation at 20 is done, the delay stays fixed for at least this many
        /// calls before it can be recomputed. A larger step makes the throttle react more slowly to
        /// a change in call times.
        /// </summary>
        private const int cst_Step = 100;
        /// <summary>
        /// Registered with ImageImportFromStrBytes on the gallery URL key, for images sent as a
        /// string of bytes.
        /// </summary>
        private static WebPropertyInfos<ImageGalleryEntity> _P_ImageGalleryService;
        /// <summary>
        /// Registered with ImageImportFromUrl on the gallery URL key, for images given by a source
        /// URL.
        /// </summary>
        private static WebPropertyInfos<ImageGalleryUrlEntity> _P_ImageGalleryUrlService;
        /// <summary>
        /// Registered with ImageDelete on the gallery URL key. It carries only the image id.
        /// </summary>
        private static WebPropertyInfos<ImageGalleryIdEntity> _P_ImageIdGalleryService;
        private static WebPropertyInfos<OrderEntity> _P_OrderEntityService;
        /// <summary>
        /// One instance is handed to OrderGet, OrderDelete, OrderGetDetails and
        /// OrderGetMoreDetails.
        /// </summary>
        private static WebPropertyInfos<OrderIdEntity> _P_OrderIdEntityService;
        /// <summary>
        /// Handed to both OrderGetList and OrderCount.
        /// </summary>
        private static WebPropertyInfos<OrderListEntity> _P_OrderListService;
        /// <summary>
        /// Registered with OrderGetSummaryList.
        /// </summary>
        private static WebPropertyInfos<OrderSummaryListEntity> _P_OrderSummaryListService;
        /// <summary>
        /// Registered with OrderUpdateLogisticsServiceProvider.
        /// </summary>
        private static WebPropertyInfos<OrderLogisticsServiceProviderEntity> _P_OrderLogisticsServiceProviderEntity;
        /// <summary>
        /// Registered with OrderUpdateTracking. The type is a progress state log entity rather than
        /// the order entity.
        /// </summary>
        private static WebPropertyInfos<OrderProgressStateLogEntity> _P_OrderProgressStateLogEntity;
        /// <summary>
        /// Registered with OrderGetManuallyConfirmed, which sends a period rather than an order id.
        /// </summary>
        private static WebPropertyInfos<OrderPeriodEntity> _P_OrderPeriodEntity;
        /// <summary>
        /// Registered with OrderAdd. Its type is the business object OrderBO rather than an entity
        /// class.
        /// </summary>
        private static WebPropertyInfos<OrderBO> _P_OrderBO;
        /// <summary>
        /// The full product descriptor. It is handed to the add, import, V2 and duplicate methods
        /// and to most ProductUpdate methods.
        /// </summary>
        private static WebPropertyInfos<ProductEntity> _P_ProductEntityService;
        /// <summary>
        /// The product id descriptor. It is handed to ProductGet, ProductDelete, the ProductGet
        /// readers and the two delete-all related-item methods.
        /// </summary>
        private static WebPropertyInfos<ProductIdEntity> _P_ProductIdEntityService;
        /// <summary>
        /// Registered with ProductGetList.
        /// </summary>
        private static WebPropertyInfos<ProductListEntity> _P_ProductListEntityService;
        /// <summary>
        /// The field name speaks of quantity, but its type is UpdateItemStockListEntity. It is
        /// registered with ProductUpdateItemQtyList.
        /// </summary>
        private static WebPropertyInfos<UpdateItemStockListEntity> _P_QuantityProductListEntityService;
        /// <summary>
        /// Handed to the four single-item cross-sell and up-sell add and delete methods.
        /// </summary>
        private static WebPropertyInfos<RelatedProductEntity> _P_RelatedProductEntityService;
        /// <summary>
        /// The full user descriptor. It is handed to UserImport, UserUpdate, UserAdd and the
        /// UserUpdate methods for single properties.
        /// </summary>
        private static WebPropertyInfos<UserEntity> _P_UserEntityService;
        /// <summary>
        /// The user id descriptor. It is handed to UserGet, UserDelete and the UserGet readers.
        /// </summary>
        private static WebPropertyInfos<UserIdEntity> _P_UserIdEntityService;
        /// <summary>
        /// Registered with UserGetList.
        /// </summary>
        private static WebPropertyInfos<UserListEntity> _P_UserListEntityService;
        /// <summary>
        /// Registered with UserUpdateAdditionalShippingAddress.
        /// </summary>
        private static WebPropertyInfos<UserShippingAddressEntity> _P_UserAddressEntityService;
        /// <summary>
        /// Registered with UserSyncShippingAddresses. Its type is the address labels entity.
        /// </summary>
        private static WebPropertyInfos<UserShippingAddressLabelsEntity> _P_UserAddressLabelsEntityService;
        /// <summary>
        /// Registered with UserDeleteShippingAddress, which sends only the address id.
        /// </summary>
        private static WebPropertyInfos<UserAddressIdEntity> _P_UserAddressIdEntityService;

        /// <summary>
        /// Discount rule methods all post to the same discount-rule URL. Each one gets its own
        /// entity descriptor, set up with no options and form sending.
        /// </summary>
        private static void InitDiscountRulePropertiesService(Hashtable methods)
        {
            // Each descriptor field is assigned before the WebMethodInfo that receives it, because
            // that constructor gets the field's value at that moment. Building a method entry
            // first would hand it null.
            InnerURLServices._P_DiscountRuleProductPropertiesService = new WebPropertyInfos<DiscountRuleLinkToProductPriceEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            InnerURLServices._P_DiscountRuleCustomPropertiesPriceService = new WebPropertyInfos<DiscountRuleCustomPriceEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            InnerURLServices._P_DiscountRuleProductFamilyCustomPricePropertiesService = new WebPropertyInfos<DiscountRuleProductFamilyCustomPriceEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            InnerURLServices._P_DiscountRuleIdPropertiesService = new WebPropertyInfos<DiscountRuleIdEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            InnerURLServices._P_DiscountRuleComputeModeEntity = new WebPropertyInfos<DiscountRuleComputeModeEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            // The key in the table is NameMethod, so the string given here must match the name
            // callers pass to CallMethodService.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("DiscountRuleLinkToProductPriceUpdate", ContextUrl.Url("URL_DiscountRuleServices"), InnerURLServices._P_DiscountRuleProductPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            // All five entries use the same "URL_DiscountRuleServices" key, so their posts go to
            // one address. They are distinguished only by the Method form field that
            // CallMethodService fills from the name.
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("DiscountRuleCustomPriceUpdate", ContextUrl.Url("URL_DiscountRuleServices"), InnerURLServices._P_DiscountRuleCustomPropertiesPriceService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("DiscountRuleProductFamilyCustomPriceUpdate", ContextUrl.Url("URL_DiscountRuleServices"), InnerURLServices._P_DiscountRuleProductFamilyCustomPricePropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
            // The delete entry gets the id descriptor, while the three update entries above each
            // get their own price descriptor.
            WebMethodInfo webMethodInfo4 = new WebMethodInfo("DiscountRuleDelete", ContextUrl.Url("URL_DiscountRuleServices"), InnerURLServices._P_DiscountRuleIdPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo4.NameMethod, webMethodInfo4);
            // ContextUrl.Url is called again for each entry rather than once for the group, so
            // each WebMethodInfo receives its own result of the lookup.
            WebMethodInfo webMethodInfo5 = new WebMethodInfo("DiscountRuleUpdateComputeMode", ContextUrl.Url("URL_DiscountRuleServices"), InnerURLServices._P_DiscountRuleComputeModeEntity, ModeSendValue.Form);
            methods.Add(webMethodInfo5.NameMethod, webMethodInfo5);
        }

        /// <summary>
        /// Puts a single entry on the bundle URL key, with a descriptor built the same way as the
        /// discount-rule ones.
        /// </summary>
        private static void InitProductBundlesPropertiesService(Hashtable methods)
        {
            InnerURLServices._P_BundlesPropertiesService = new WebPropertyInfos<BundleEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            WebMethodInfo webMethodInfo = new WebMethodInfo("ProductUpdateBundledItems", ContextUrl.Url("URL_ProductBundleServices"), InnerURLServices._P_BundlesPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Registers the remote URL update method. Its descriptor uses the parameterless
        /// constructor, unlike the bundle and characteristics helpers on either side of it in Init.
        /// </summary>
        private static void InitProductRemoteURLServices(Hashtable methods)
        {
            InnerURLServices._P_ProductRemoteURLEntityService = new WebPropertyInfos<ProductRemoteURLEntity>();
            WebMethodInfo webMethodInfo = new WebMethodInfo("ProductRemoteURLUpdate", ContextUrl.Url("URL_ProductRemoteURLServices"), InnerURLServices._P_ProductRemoteURLEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Registers ProductCharacteristicsUpdate with a descriptor built with null,
        /// ServicePropertyOptions.None and form sending.
        /// </summary>
        private static void InitProductCharacteristicsServices(Hashtable methods)
        {
            InnerURLServices._P_CharacteristicsPropertiesService = new WebPropertyInfos<CharacteristicsEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            WebMethodInfo webMethodInfo = new WebMethodInfo("ProductCharacteristicsUpdate", ContextUrl.Url("URL_ProductCharacteristicServices"), InnerURLServices._P_CharacteristicsPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Registers ModulesGet, the only entry on the module info URL key.
        /// </summary>
        private static void InitModuleInfoPropertiesService(Hashtable methods)
        {
            InnerURLServices._P_ModuleInfoPropertiesService = new WebPropertyInfos<OxAccountModules>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            WebMethodInfo webMethodInfo = new WebMethodInfo("ModulesGet", ContextUrl.Url("URL_ModuleInfoServices"), InnerURLServices._P_ModuleInfoPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Registers AccountPropertiesGet, the only entry on the account identity URL key.
        /// </summary>
        private static void InitAccountIdentityServices(Hashtable methods)
        {
            InnerURLServices._P_AccountIdentityPropertiesService = new WebPropertyInfos<OxAccountIdentityProperties>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            WebMethodInfo webMethodInfo = new WebMethodInfo("AccountPropertiesGet", ContextUrl.Url("URL_AccountIdentityServices"), InnerURLServices._P_AccountIdentityPropertiesService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Update and delete use different entities: the full packaging for an update, the
        /// per-price packaging for a delete.
        /// </summary>
        private static void InitProductPackagingServices(Hashtable methods)
        {
            InnerURLServices._P_ProductPackagingEntityService = new WebPropertyInfos<ProductPackagingEntity>();
            InnerURLServices._P_ProductPackagingPerPriceEntity = new WebPropertyInfos<ProductPackagingPerPriceEntity>();
            // Both descriptors already exist when the two entries are built, so neither entry
            // receives null.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ProductUpdatePackaging", ContextUrl.Url("URL_ProductPackagingServices"), InnerURLServices._P_ProductPackagingEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ProductDeletePackaging", ContextUrl.Url("URL_ProductPackagingServices"), InnerURLServices._P_ProductPackagingPerPriceEntity, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
        }

        /// <summary>
        /// The key "URL_TaxRateSServices" is passed to ContextUrl.Url exactly as written. The
        /// configuration that the lookup reads must use the same spelling.
        /// </summary>
        private static void InitTaxeRateServices(Hashtable methods)
        {
            InnerURLServices._P_TaxRateListEntityService = new WebPropertyInfos<TaxRateListEntity>(null, ServicePropertyOptions.None, ModeSendValue.Form);
            WebMethodInfo webMethodInfo = new WebMethodInfo("TaxRateGetList", ContextUrl.Url("URL_TaxRateSServices"), InnerURLServices._P_TaxRateListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Registers ProductWebBlockUpdate with a parameterless-constructor descriptor.
        /// </summary>
        private static void InitProductWebBlockServices(Hashtable methods)
        {
            InnerURLServices._P_ProductWebBlockEntityService = new WebPropertyInfos<ProductWebBlockEntity>();
            WebMethodInfo webMethodInfo = new WebMethodInfo("ProductWebBlockUpdate", ContextUrl.Url("URL_ProductWebBlockServices"), InnerURLServices._P_ProductWebBlockEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// Fills _ProductAttributesEntityService and registers ProductAttributesUpdate with it.
        /// </summary>
        private static void InitProductAttributeServices(Hashtable methods)
        {
            InnerURLServices._ProductAttributesEntityService = new WebPropertyInfos<ProductAttributesEntity>();
            WebMethodInfo webMethodInfo = new WebMethodInfo("ProductAttributesUpdate", ContextUrl.Url("URL_ProductAttributeService"), InnerURLServices._ProductAttributesEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
        }

        /// <summary>
        /// These names are also passed to InitImageGalleryServices. Both groups go into one table
        /// keyed by name alone.
        /// </summary>
        private static void InitImageListsServices(Hashtable methods)
        {
            InnerURLServices._P_ImagesListService = new WebPropertyInfos<ImagesListEntity>();
            InnerURLServices._P_ImagesListIdService = new WebPropertyInfos<ImagesListIdEntity>();
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ImageImportFromUrl", ContextUrl.Url("URL_ImagesListServices"), InnerURLServices._P_ImagesListService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ImageDelete", ContextUrl.Url("URL_ImagesListServices"), InnerURLServices._P_ImagesListIdService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
        }

        /// <summary>
        /// Registers a single-state getter and a list getter on the "URL_ProgressStateSServices"
        /// key, each with its own descriptor.
        /// </summary>
        private static void InitProgressStateServices(Hashtable methods)
        {
            InnerURLServices._P_ProgressStateEntityService = new WebPropertyInfos<ProgressStateEntity>();
            InnerURLServices._P_ProgressStateListEntityService = new WebPropertyInfos<ProgressStateListEntity>();
            // The single and list getters share one URL key, so only the Method field and the
            // descriptor distinguish them.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ProgressStateGet", ContextUrl.Url("URL_ProgressStateSServices"), InnerURLServices._P_ProgressStateEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ProgressStateGetList", ContextUrl.Url("URL_ProgressStateSServices"), InnerURLServices._P_ProgressStateListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
        }

        /// <summary>
        /// Registers the shipping type getter and list getter on one URL key, each with its own
        /// descriptor.
        /// </summary>
        private static void InitShippingTypeServices(Hashtable methods)
        {
            InnerURLServices._P_ShippingTypeEntityService = new WebPropertyInfos<ShippingTypeEntity>();
            InnerURLServices._P_ShippingTypeListEntityService = new WebPropertyInfos<ShippingTypeListEntity>();
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ShippingTypeGet", ContextUrl.Url("URL_ShippingTypeServices"), InnerURLServices._P_ShippingTypeEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ShippingTypeGetList", ContextUrl.Url("URL_ShippingTypeServices"), InnerURLServices._P_ShippingTypeListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
        }

        /// <summary>
        /// Add, import and update share the full-entity descriptor. Get and delete share the id
        /// descriptor.
        /// </summary>
        private static void InitSalesRepServices(Hashtable methods)
        {
            InnerURLServices._P_SalesRepEntityService = new WebPropertyInfos<SalesRepEntity>();
            InnerURLServices._P_SalesRepIdEntityService = new WebPropertyInfos<SalesRepIdEntity>();
            InnerURLServices._P_SalesRepListEntityService = new WebPropertyInfos<SalesRepListEntity>();
            // Add, import and update receive one descriptor instance, so the three WebMethodInfo
            // entries hold the same object.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("SalesRepAdd", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("SalesRepImport", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("SalesRepUpdate", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
            // Get and delete share the id descriptor and the URL, so the Method value is the only
            // difference between their posts.
            WebMethodInfo webMethodInfo4 = new WebMethodInfo("SalesRepGet", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo4.NameMethod, webMethodInfo4);
            WebMethodInfo webMethodInfo5 = new WebMethodInfo("SalesRepDelete", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo5.NameMethod, webMethodInfo5);
            // The list call has its own list descriptor.
            WebMethodInfo webMethodInfo6 = new WebMethodInfo("SalesRepGetList", ContextUrl.Url("URL_SalesRepServices"), InnerURLServices._P_SalesRepListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo6.NameMethod, webMethodInfo6);
        }

        /// <summary>
        /// The encoding is shared with the HTTP transport layer and used for both reading and
        /// writing.
        /// </summary>
        public static Encoding DefaultEncoding
        {
            get
            {
                // The value is read from HTTPTransportUtils on every access rather than cached, so
                // a change to the transport's encoding applies to the next post built in
                // CallMethodService.
                return HTTPTransportUtils.DefautWriteEncoding;
            }
        }

        /// <summary>
        /// Registers every service method by name. Hashtable.Add throws ArgumentException on a
        /// duplicate key, so any name registered twice would make the static initializer, and
        /// therefore the whole class, fail to load.
        /// </summary>
        private static Hashtable Init()
        {
            Hashtable methods = new Hashtable();
            // The helpers run in this fixed order. Any name may appear in only one of them,
            // because a second Add for the same key throws. That exception escapes the static
            // initializer as a TypeInitializationException, and every later access to the class
            // then fails.
            InnerURLServices.InitImageGalleryServices(methods);
            InnerURLServices.InitProductServices(methods);
            InnerURLServices.InitUserServices(methods);
            InnerURLServices.InitOrderServices(methods);
            InnerURLServices.InitSalesRepServices(methods);
            InnerURLServices.InitShippingTypeServices(methods);
            InnerURLServices.InitProductAttributeServices(methods);
            InnerURLServices.InitProductWebBlockServices(methods);
            InnerURLServices.InitTaxeRateServices(methods);
            InnerURLServices.InitAccountIdentityServices(methods);
            InnerURLServices.InitProductCharacteristicsServices(methods);
            InnerURLServices.InitModuleInfoPropertiesService(methods);
            InnerURLServices.InitProductRemoteURLServices(methods);
            InnerURLServices.InitProductBundlesPropertiesService(methods);
            InnerURLServices.InitDiscountRulePropertiesService(methods);
            InnerURLServices.InitProgressStateServices(methods);
            InnerURLServices.InitProductPackagingServices(methods);
            InnerURLServices.InitContractServices(methods);
            // The token method is registered without a property descriptor, so it has no entity
            // schema.
            WebMethodInfo webMethodInfo = new WebMethodInfo("TokenServices", ContextUrl.Url("URL_TokenService"), null, ModeSendValue.Form);
            // The token entry is added after every helper has run, so a helper that also used the
            // name "TokenServices" would make this Add throw.
            methods.Add(webMethodInfo.NameMethod, webMethodInfo);
            // The plain table is returned here. The field initializer wraps it with
            // Hashtable.Synchronized, so only the wrapper is stored in _WebMethods.
            return methods;
        }

        /// <summary>
        /// CallMethodService calls this to choose where to post. Lookup uses the Hashtable's
        /// default comparison, which for strings is exact and case-sensitive, so "productget" does
        /// not find the entry for ProductGet.
        /// </summary>
        public static string GetURL(string nameService)
        {
            // The Hashtable indexer returns null for a missing key, so an unregistered name ends
            // in a NullReferenceException when .Url is read, not in a null URL.
            return ((WebMethodInfo)InnerURLServices._WebMethods[nameService]).Url;
        }

        /// <summary>
        /// Delegates to the string overload, so both overloads produce a pair with the same "Token"
        /// key.
        /// </summary>
        public static KeyValuePair<string, string> NewToken(IWSIdentity identity)
        {
            // The identity must not be null. Only its token is sent.
            return InnerURLServices.NewToken(identity.Token);
        }

        /// <summary>
        /// The field name "Token" is the key the service expects for authentication. It appears
        /// alongside "Method" and "Data".
        /// </summary>
        public static KeyValuePair<string, string> NewToken(string token)
        {
            // A null token is stored in the pair as it is. Nothing here checks it.
            return new KeyValuePair<string, string>("Token", token);
        }

        /// <summary>
        /// The value must not be null, since its runtime type is read to choose the serializer.
        /// </summary>
        internal static KeyValuePair<string, string> NewValue(object value, WebMethodInfo httpMethodInfo)
        {
            // The object is serialized under its runtime type, so an instance of a class derived
            // from the expected entity is written with that derived type's XML. The key is always
            // "Data", whichever method is being called.
            return new KeyValuePair<string, string>("Data", SerializationUtils.SaveXMLToStr(value.GetType(), value));
        }

        public static KeyValuePair<string, string> NewValueNameMethod(string nameMethod)
        {
            // This pair is how methods that share one URL, such as the five discount-rule or the
            // many product methods, are told apart by the receiving service.
            return new KeyValuePair<string, string>("Method", nameMethod);
        }

        /// <summary>
        /// Posts one call to the remote service and returns its XML result as T. Errors in
        /// transport or in deserialization come back as a result with status 500 rather than as
        /// exceptions. Exceptions thrown while building the post still propagate, but the
        /// throttling in finally runs regardless.
        /// </summary>
        internal static T CallMethodService<T>(BaseProxyApplicationService owner, string nameMethod, IWSIdentity identity, object[] formValues, object[] queryValues, WebMethodInfo httpMethodInfo) where T : ResultService
        {
            // GetURL runs inside this try. A call with an unregistered name therefore still
            // reaches the finally block, is counted and sleeps for the current delay before its
            // exception leaves the method.
            try
            {
                // The URL comes from the method table. An unknown nameMethod fails inside GetURL
                // before any request is made.
                HttpFormPost post = new HttpFormPost(InnerURLServices.GetURL(nameMethod));
                // Transport errors are also reported to the owner's handler through this event, in
                // addition to the error result returned below.
                post.OnError += new HttpFormPostErrorHandler(owner.HttpFormPostErrorHandler);
                // Reading and writing use the same encoding as HTTPTransportUtils, so the XML sent
                // and the XML received are decoded consistently.
                post.ReadEncoding = InnerURLServices.DefaultEncoding;
                post.WriteEncoding = InnerURLServices.DefaultEncoding;
                // GetAppid is asked on every call, so an owner can supply an appid on one call and
                // none on the next.
                KeyValuePair<string, string>? appid = owner.GetAppid();
                // The appid field is sent only when the owner supplies one. Without it, the post
                // starts with the token.
                if (appid.HasValue)
                    post.NewFormValue(appid.Value);
                // Every post carries the token and the method name as form fields, ahead of any
                // data fields, whatever the URL.
                post.NewFormValue(InnerURLServices.NewToken(identity));
                // For example, a ProductGet call from an owner with an appid and one form value
                // sends, in this order: the appid pair, Token, Method=ProductGet and one Data
                // field holding the entity's XML.
                post.NewFormValue(InnerURLServices.NewValueNameMethod(nameMethod));
                // A null or empty array adds no Data field, so the call carries only appid, token
                // and method.
                if (CollectionUtils.IsElementArray(formValues))
                {
                    // Each element becomes its own field under the same "Data" key, so three form
                    // values give three Data fields. A null element throws in NewValue when its
                    // type is read, inside the try, so the call is still counted.
                    foreach (object obj in formValues)
                        post.NewFormValue(InnerURLServices.NewValue(obj, httpMethodInfo));
                }
                // Query values are serialized the same way and also keyed "Data", but they are
                // handed to NewQueryValue rather than NewFormValue.
                if (CollectionUtils.IsElementArray(queryValues))
                {
                    foreach (object obj in queryValues)
                        post.NewQueryValue(InnerURLServices.NewValue(obj, httpMethodInfo));
                }
                // The using block disposes the transfer result on both paths. The data string or
                // the error details are read from it before disposal.
                using (IDataResult<string> dataResult = HttpHelper.Transfert_FormPost(post))
                {
                    // A transport failure never reaches Deserialize. The status is set to 500
                    // whatever the underlying error was, and only the error details text is
                    // carried over.
                    if (dataResult.IsError)
                    {
                        // The temporary ResultService is disposed once its content has been copied
                        // into the result of type T.
                        using(ResultService resultService = new ResultService(500, dataResult.ErrorDetails, (Exception)null))
                            return (T)ServiceHelper.CastAndCopyResult<ResultService>(resultService, typeof(T));
                    }
                    else
                        return InnerURLServices.Deserialize<T>(dataResult.Data);
                }
            }
            finally
            {
                // Each call is counted whatever its outcome. The counter is wrapped with
                // TimeCounter.Synchronize, but _CountEvaluation and _Delay are plain statics read
                // and written outside it.
                InnerURLServices._Counter.Inc();
                // The first evaluation happens when the counter reaches exactly 20. After that,
                // one happens every 100 calls after the last evaluation, at 120, 220 and so on,
                // because _CountEvaluation holds the count at the last evaluation.
                if (InnerURLServices._Counter.Count == cst_MinEvaluation || InnerURLServices._Counter.Count - InnerURLServices._CountEvaluation >= cst_Step)
                {
                    // The count is stored before the average is read. Evaluation also runs before
                    // the Sleep below, so the call that triggers it, such as the 20th, already
                    // sleeps for the new delay.
                    InnerURLServices._CountEvaluation = InnerURLServices._Counter.Count;
                    // Average is asked for seconds, the unit selected by
                    // EvaluateTimeCounter.Second, so that it can be compared with the 5.0
                    // threshold below.
                    double second = InnerURLServices._Counter.Average(EvaluateTimeCounter.Second);
                    // An average of 5 s or less leaves _Delay as it was, so a delay set earlier
                    // stays in force until a later slow evaluation replaces it.
                    if (second > 5.0)
                    {
                        // The delay in milliseconds shrinks as the average call time grows above 5
                        // seconds. An average of 10 s gives round(5 / 10 * 100) = 50 ms, and 8 s
                        // gives round(62.5) = 62 ms, since Math.Round rounds halves to even. Any
                        // average above 5 s yields a value below 100.
                        double num = Math.Round(5.0 / second * 100.0);
                        // More worked values: 6 s gives round(83.33) = 83 ms, and 5.5 s gives
                        // round(90.91) = 91 ms. Very slow averages drive the delay toward zero:
                        // 600 s gives round(0.83) = 1 ms, and 1000 s gives round(0.5) = 0 ms. An
                        // average of exactly 5.0 is not above the threshold and changes nothing.
                        InnerURLServices._Delay = Convert.ToInt32(num);
                    }
                }
                // This is in the finally block, so every call sleeps for the current delay,
                // including calls that threw or returned an error. The delay is 0 until the first
                // evaluation sets it.
                Thread.Sleep(InnerURLServices._Delay);
            }
        }

        /// <summary>
        /// Turns the service's XML into T. The XML may hold either a full T or a bare
        /// ResultService, for example an error reply, so both types are offered to the
        /// deserializer.
        /// </summary>
        internal static T Deserialize<T>(string xml) where T : ResultService
        {
            // The variable is declared before the try so the catch can reuse it for the error
            // result.
            ResultService resultService = null;
            try
            {
                // Anything thrown while loading, while casting the loaded object to ResultService,
                // or later while creating T lands in the catch below and becomes a 500 result
                // instead of an exception.
                resultService = (ResultService)SerializationUtils.LoadStrObjectXML(xml, new Type[2]
        {
          typeof (T),
          typeof (ResultService)
        });
                // An exact type match is returned as is. A subclass of T or a bare ResultService
                // falls through and is wrapped.
                if (resultService != null && resultService.GetType() == typeof(T))
                    return (T)resultService;
                // T needs a public parameterless constructor. SetResult receives the parsed
                // object, which may be null if the XML yielded nothing.
                T obj = (T)Activator.CreateInstance(typeof(T));
                // For example, if T is a result subclass and the XML root is a plain
                // ResultService, the exact-type test fails. A new T is then created, and the
                // parsed ResultService is passed to SetResult on it.
                obj.SetResult(resultService);
                // The returned T is always a fresh instance in this branch, never the object the
                // loader produced.
                return obj;
            }
            catch (Exception ex)
            {
                // The resource message and the caught exception are both placed in the result, so
                // the cause reaches the caller without anything being thrown.
                resultService = new ResultService(500, SR.Deserialize_ValnetiaWebServicesInternalError, ex);
                // CastAndCopyResult produces the T from the plain ResultService, the same route
                // the transport-error branch of CallMethodService takes.
                return (T)ServiceHelper.CastAndCopyResult<ResultService>(resultService, typeof(T));
            }
        }

        /// <summary>
        /// Call without an entity: the lookup returns a WebMethodInfo, and that object performs the
        /// call with a null argument array. TEntity is not used in this overload.
        /// </summary>
        internal static TResult CallWebMethodService<TResult, TEntity>(BaseProxyApplicationService owner, string nameMethod, IWSIdentity identity) where TResult : ResultService
        {
            // An unknown nameMethod yields null from the table, and the call then fails with a
            // NullReferenceException.
            return ((WebMethodInfo)InnerURLServices._WebMethods[nameMethod]).CallMethodService<TResult>(owner, nameMethod, identity, (object[])null);
        }

        /// <summary>
        /// Call with a single entity, passed to the registered WebMethodInfo as one object.
        /// </summary>
        internal static TResult CallWebMethodService<TResult, TEntity>(BaseProxyApplicationService owner, string nameMethod, IWSIdentity identity, TEntity value) where TResult : ResultService where TEntity : IEntity
        {
            // The explicit cast to object selects the single-value overload of
            // WebMethodInfo.CallMethodService rather than the object[] overload used above, so the
            // entity is passed as one value. An unregistered name fails here with a
            // NullReferenceException, as in the overload above.
            return ((WebMethodInfo)InnerURLServices._WebMethods[nameMethod]).CallMethodService<TResult>(owner, nameMethod, identity, (object)value);
        }

        /// <summary>
        /// Returns null for a name that is not registered, with no exception.
        /// </summary>
        internal static WebMethodInfo GetWebMethodInfo(string nameMethod)
        {
            // Unlike GetURL and the CallWebMethodService overloads, a missing name here yields
            // null rather than an exception, so callers can test the result before using it.
            return (WebMethodInfo)InnerURLServices._WebMethods[nameMethod];
        }

        /// <summary>
        /// Gallery images are sent in one of three shapes: the bytes as a string, a source URL, or
        /// an id for deletion.
        /// </summary>
        private static void InitImageGalleryServices(Hashtable methods)
        {
            // All three gallery descriptors are created first, so none of the entries below
            // receives a null descriptor.
            InnerURLServices._P_ImageGalleryService = new WebPropertyInfos<ImageGalleryEntity>();
            InnerURLServices._P_ImageGalleryUrlService = new WebPropertyInfos<ImageGalleryUrlEntity>();
            InnerURLServices._P_ImageIdGalleryService = new WebPropertyInfos<ImageGalleryIdEntity>();
            // The three gallery entries share the "URL_ImageGalleryServices" key and differ in
            // their Method value and descriptor.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ImageImportFromStrBytes", ContextUrl.Url("URL_ImageGalleryServices"), InnerURLServices._P_ImageGalleryService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ImageImportFromUrl", ContextUrl.Url("URL_ImageGalleryServices"), InnerURLServices._P_ImageGalleryUrlService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("ImageDelete", ContextUrl.Url("URL_ImageGalleryServices"), InnerURLServices._P_ImageIdGalleryService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
        }

        /// <summary>
        /// Most read and delete calls send only the order id. Order creation sends an OrderBO, and
        /// OrderCount reuses the list descriptor.
        /// </summary>
        private static void InitOrderServices(Hashtable methods)
        {
            InnerURLServices._P_OrderEntityService = new WebPropertyInfos<OrderEntity>();
            InnerURLServices._P_OrderIdEntityService = new WebPropertyInfos<OrderIdEntity>();
            InnerURLServices._P_OrderListService = new WebPropertyInfos<OrderListEntity>();
            InnerURLServices._P_OrderSummaryListService = new WebPropertyInfos<OrderSummaryListEntity>();
            InnerURLServices._P_OrderLogisticsServiceProviderEntity = new WebPropertyInfos<OrderLogisticsServiceProviderEntity>();
            InnerURLServices._P_OrderBO = new WebPropertyInfos<OrderBO>();
            InnerURLServices._P_OrderProgressStateLogEntity = new WebPropertyInfos<OrderProgressStateLogEntity>();
            InnerURLServices._P_OrderPeriodEntity = new WebPropertyInfos<OrderPeriodEntity>();
            // OrderGet, OrderDelete, OrderGetDetails and OrderGetMoreDetails all get the id
            // descriptor and the same URL key, so in the post they differ only by the Method field
            // value.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("OrderGet", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("OrderUpdateTracking", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderProgressStateLogEntity, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("OrderDelete", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
            WebMethodInfo webMethodInfo4 = new WebMethodInfo("OrderGetDetails", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo4.NameMethod, webMethodInfo4);
            // The list descriptor given here is the same instance handed to OrderCount below.
            WebMethodInfo webMethodInfo5 = new WebMethodInfo("OrderGetList", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderListService, ModeSendValue.Form);
            methods.Add(webMethodInfo5.NameMethod, webMethodInfo5);
            WebMethodInfo webMethodInfo6 = new WebMethodInfo("OrderGetSummaryList", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderSummaryListService, ModeSendValue.Form);
            methods.Add(webMethodInfo6.NameMethod, webMethodInfo6);
            WebMethodInfo webMethodInfo7 = new WebMethodInfo("OrderCount", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderListService, ModeSendValue.Form);
            methods.Add(webMethodInfo7.NameMethod, webMethodInfo7);
            // The logistics provider update uses its own descriptor rather than the full order
            // one.
            WebMethodInfo webMethodInfo8 = new WebMethodInfo("OrderUpdateLogisticsServiceProvider", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderLogisticsServiceProviderEntity, ModeSendValue.Form);
            methods.Add(webMethodInfo8.NameMethod, webMethodInfo8);
            // Order creation is the one order entry whose descriptor is built over OrderBO.
            WebMethodInfo webMethodInfo9 = new WebMethodInfo("OrderAdd", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderBO, ModeSendValue.Form);
            methods.Add(webMethodInfo9.NameMethod, webMethodInfo9);
            WebMethodInfo webMethodInfo10 = new WebMethodInfo("OrderGetMoreDetails", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo10.NameMethod, webMethodInfo10);
            // OrderGetManuallyConfirmed is queried by a period rather than by an order id.
            WebMethodInfo webMethodInfo11 = new WebMethodInfo("OrderGetManuallyConfirmed", ContextUrl.Url("URL_OrderServices"), InnerURLServices._P_OrderPeriodEntity, ModeSendValue.Form);
            methods.Add(webMethodInfo11.NameMethod, webMethodInfo11);
        }

        /// <summary>
        /// Getters send only the product id. Updates, adds, imports and duplication send the full
        /// product entity. Stock lists and related items have their own descriptors.
        /// </summary>
        private static void InitProductServices(Hashtable methods)
        {
            // All five product descriptors are created before the first entry refers to any of
            // them.
            InnerURLServices._P_ProductEntityService = new WebPropertyInfos<ProductEntity>();
            InnerURLServices._P_ProductIdEntityService = new WebPropertyInfos<ProductIdEntity>();
            InnerURLServices._P_ProductListEntityService = new WebPropertyInfos<ProductListEntity>();
            InnerURLServices._P_QuantityProductListEntityService = new WebPropertyInfos<UpdateItemStockListEntity>();
            InnerURLServices._P_RelatedProductEntityService = new WebPropertyInfos<RelatedProductEntity>();
            // Every product entry passes "URL_ProductServices" to ContextUrl.Url, so all these
            // calls post to one address and are told apart by their Method value.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("ProductUpdateLongDescription", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("ProductAdd", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            // ProductV2Add and ProductAdd, like ProductV2Import and ProductImport below, get the
            // same descriptor and URL key, so only the name sent in the Method field differs.
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("ProductV2Add", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
            WebMethodInfo webMethodInfo4 = new WebMethodInfo("ProductImport", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo4.NameMethod, webMethodInfo4);
            WebMethodInfo webMethodInfo5 = new WebMethodInfo("ProductV2Import", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo5.NameMethod, webMethodInfo5);
            WebMethodInfo webMethodInfo6 = new WebMethodInfo("ProductUpdate", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo6.NameMethod, webMethodInfo6);
            WebMethodInfo webMethodInfo7 = new WebMethodInfo("ProductDuplicate", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo7.NameMethod, webMethodInfo7);
            // From here the ProductGet readers take the id descriptor. ProductGetPrice and
            // ProductGetPrice1 to ProductGetPrice4 are five separate names.
            WebMethodInfo webMethodInfo8 = new WebMethodInfo("ProductGet", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo8.NameMethod, webMethodInfo8);
            WebMethodInfo webMethodInfo9 = new WebMethodInfo("ProductDelete", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo9.NameMethod, webMethodInfo9);
            WebMethodInfo webMethodInfo10 = new WebMethodInfo("ProductGetCategories", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo10.NameMethod, webMethodInfo10);
            WebMethodInfo webMethodInfo11 = new WebMethodInfo("ProductGetAllPrices", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo11.NameMethod, webMethodInfo11);
            WebMethodInfo webMethodInfo12 = new WebMethodInfo("ProductGetAvailability", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo12.NameMethod, webMethodInfo12);
            WebMethodInfo webMethodInfo13 = new WebMethodInfo("ProductGetBrand", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo13.NameMethod, webMethodInfo13);
            WebMethodInfo webMethodInfo14 = new WebMethodInfo("ProductGetDescriptions", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo14.NameMethod, webMethodInfo14);
            WebMethodInfo webMethodInfo15 = new WebMethodInfo("ProductGetHandling", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo15.NameMethod, webMethodInfo15);
            WebMethodInfo webMethodInfo16 = new WebMethodInfo("ProductGetImageFilesName", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo16.NameMethod, webMethodInfo16);
            WebMethodInfo webMethodInfo17 = new WebMethodInfo("ProductGetItemCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo17.NameMethod, webMethodInfo17);
            WebMethodInfo webMethodInfo18 = new WebMethodInfo("ProductGetPrice", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo18.NameMethod, webMethodInfo18);
            WebMethodInfo webMethodInfo19 = new WebMethodInfo("ProductGetPrice1", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo19.NameMethod, webMethodInfo19);
            WebMethodInfo webMethodInfo20 = new WebMethodInfo("ProductGetPrice2", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo20.NameMethod, webMethodInfo20);
            WebMethodInfo webMethodInfo21 = new WebMethodInfo("ProductGetPrice3", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo21.NameMethod, webMethodInfo21);
            WebMethodInfo webMethodInfo22 = new WebMethodInfo("ProductGetPrice4", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo22.NameMethod, webMethodInfo22);
            WebMethodInfo webMethodInfo23 = new WebMethodInfo("ProductGetQuantityInStock", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo23.NameMethod, webMethodInfo23);
            WebMethodInfo webMethodInfo24 = new WebMethodInfo("ProductGetQuantityReorder", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo24.NameMethod, webMethodInfo24);
            WebMethodInfo webMethodInfo25 = new WebMethodInfo("ProductGetSEOProperties", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo25.NameMethod, webMethodInfo25);
            WebMethodInfo webMethodInfo26 = new WebMethodInfo("ProductGetShipPrice", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo26.NameMethod, webMethodInfo26);
            WebMethodInfo webMethodInfo27 = new WebMethodInfo("ProductGetTaxRate", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo27.NameMethod, webMethodInfo27);
            WebMethodInfo webMethodInfo28 = new WebMethodInfo("ProductGetWeightAndDimensions", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo28.NameMethod, webMethodInfo28);
            WebMethodInfo webMethodInfo29 = new WebMethodInfo("ProductGetLanguage", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo29.NameMethod, webMethodInfo29);
            WebMethodInfo webMethodInfo30 = new WebMethodInfo("ProductGetName", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo30.NameMethod, webMethodInfo30);
            WebMethodInfo webMethodInfo31 = new WebMethodInfo("ProductGetItemInStock", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo31.NameMethod, webMethodInfo31);
            WebMethodInfo webMethodInfo32 = new WebMethodInfo("ProductGetEcoTaxTI", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo32.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo33 = new WebMethodInfo("ProductGetEANCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo33.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo34 = new WebMethodInfo("ProductGetItemCondition", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo34.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo35 = new WebMethodInfo("ProductGetGuarantee", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo35.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo36 = new WebMethodInfo("ProductGetUnitsForSale", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo36.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo37 = new WebMethodInfo("ProductGetCost", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo37.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo38 = new WebMethodInfo("ProductGetDiscountGridCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            // ProductGetDiscountGridCode is the last id-based reader before the update entries.
            methods.Add(webMethodInfo38.NameMethod, webMethodInfo38);
            // The ProductUpdate writers from here on take the full product entity descriptor.
            WebMethodInfo webMethodInfo39 = new WebMethodInfo("ProductUpdateName", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo39.NameMethod, webMethodInfo39);
            WebMethodInfo webMethodInfo40 = new WebMethodInfo("ProductUpdateDescriptions", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo40.NameMethod, webMethodInfo40);
            WebMethodInfo webMethodInfo41 = new WebMethodInfo("ProductUpdateImagesFileName", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo41.NameMethod, webMethodInfo41);
            WebMethodInfo webMethodInfo42 = new WebMethodInfo("ProductUpdateBrand", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo42.NameMethod, webMethodInfo42);
            WebMethodInfo webMethodInfo43 = new WebMethodInfo("ProductUpdateSEOProperties", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo43.NameMethod, webMethodInfo43);
            WebMethodInfo webMethodInfo44 = new WebMethodInfo("ProductUpdateHandling", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo44.NameMethod, webMethodInfo44);
            WebMethodInfo webMethodInfo45 = new WebMethodInfo("ProductUpdateWeightAndDimensions", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo45.NameMethod, webMethodInfo45);
            WebMethodInfo webMethodInfo46 = new WebMethodInfo("ProductUpdateQuantityInStock", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo46.NameMethod, webMethodInfo46);
            WebMethodInfo webMethodInfo47 = new WebMethodInfo("ProductUpdateQuantityReorder", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo47.NameMethod, webMethodInfo47);
            WebMethodInfo webMethodInfo48 = new WebMethodInfo("ProductUpdateTaxRate", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo48.NameMethod, webMethodInfo48);
            // ProductUpdatePrice, ProductUpdatePrice1 to ProductUpdatePrice4 and
            // ProductUpdateAllPrices are six separate names that all send the full entity.
            WebMethodInfo webMethodInfo49 = new WebMethodInfo("ProductUpdatePrice", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo49.NameMethod, webMethodInfo49);
            WebMethodInfo webMethodInfo50 = new WebMethodInfo("ProductUpdatePrice1", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo50.NameMethod, webMethodInfo50);
            WebMethodInfo webMethodInfo51 = new WebMethodInfo("ProductUpdatePrice2", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo51.NameMethod, webMethodInfo51);
            WebMethodInfo webMethodInfo52 = new WebMethodInfo("ProductUpdatePrice3", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo52.NameMethod, webMethodInfo52);
            WebMethodInfo webMethodInfo53 = new WebMethodInfo("ProductUpdatePrice4", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo53.NameMethod, webMethodInfo53);
            WebMethodInfo webMethodInfo54 = new WebMethodInfo("ProductUpdateAllPrices", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo54.NameMethod, webMethodInfo54);
            WebMethodInfo webMethodInfo55 = new WebMethodInfo("ProductUpdateCategories", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo55.NameMethod, webMethodInfo55);
            WebMethodInfo webMethodInfo56 = new WebMethodInfo("ProductUpdateItemInStock", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo56.NameMethod, webMethodInfo56);
            WebMethodInfo webMethodInfo57 = new WebMethodInfo("ProductUpdateAvailability", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo57.NameMethod, webMethodInfo57);
            WebMethodInfo webMethodInfo58 = new WebMethodInfo("ProductUpdateShipPrice", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo58.NameMethod, webMethodInfo58);
            WebMethodInfo webMethodInfo59 = new WebMethodInfo("ProductUpdateLanguage", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo59.NameMethod, webMethodInfo59);
            WebMethodInfo webMethodInfo60 = new WebMethodInfo("ProductUpdateItemCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo60.NameMethod, webMethodInfo60);
            WebMethodInfo webMethodInfo61 = new WebMethodInfo("ProductUpdateEcoTaxTI", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo61.NameMethod, webMethodInfo61);
            WebMethodInfo webMethodInfo62 = new WebMethodInfo("ProductUpdateDiscountGridCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo62.NameMethod, webMethodInfo62);
            // ProductGetList sits among the update entries but takes the list descriptor. Its
            // position in this method does not affect lookup, which is by name.
            WebMethodInfo webMethodInfo63 = new WebMethodInfo("ProductGetList", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo63.NameMethod, webMethodInfo63);
            WebMethodInfo webMethodInfo64 = new WebMethodInfo("ProductUpdateEANCode", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo64.NameMethod, webMethodInfo61);
            WebMethodInfo webMethodInfo65 = new WebMethodInfo("ProductUpdateItemCondition", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo65.NameMethod, webMethodInfo61);
            WebMethodInfo webMethodInfo66 = new WebMethodInfo("ProductUpdateGuarantee", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo66.NameMethod, webMethodInfo61);
            WebMethodInfo webMethodInfo67 = new WebMethodInfo("ProductUpdateUnitsForSale", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo67.NameMethod, webMethodInfo61);
            WebMethodInfo webMethodInfo68 = new WebMethodInfo("ProductUpdateCost", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo68.NameMethod, webMethodInfo61);
            // Stock quantity lists are sent with their own list descriptor rather than the full
            // product entity.
            WebMethodInfo webMethodInfo69 = new WebMethodInfo("ProductUpdateItemQtyList", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_QuantityProductListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo69.NameMethod, webMethodInfo69);
            // The four single-item cross-sell and up-sell add and delete methods share the
            // related-product descriptor.
            WebMethodInfo webMethodInfo70 = new WebMethodInfo("ProductAddCrossSellItem", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_RelatedProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo70.NameMethod, webMethodInfo70);
            WebMethodInfo webMethodInfo71 = new WebMethodInfo("ProductAddUpSellItem", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_RelatedProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo71.NameMethod, webMethodInfo71);
            WebMethodInfo webMethodInfo72 = new WebMethodInfo("ProductDeleteCrossSellItem", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_RelatedProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo72.NameMethod, webMethodInfo72);
            WebMethodInfo webMethodInfo73 = new WebMethodInfo("ProductDeleteUpSellItem", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_RelatedProductEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo73.NameMethod, webMethodInfo73);
            // The two delete-all methods send only the product id, since they remove every related
            // item of that product rather than one pairing.
            WebMethodInfo webMethodInfo74 = new WebMethodInfo("ProductDeleteAllCrossSellItems", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo74.NameMethod, webMethodInfo74);
            WebMethodInfo webMethodInfo75 = new WebMethodInfo("ProductDeleteAllUpSellItems", ContextUrl.Url("URL_ProductServices"), InnerURLServices._P_ProductIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo75.NameMethod, webMethodInfo75);
        }

        /// <summary>
        /// Getters and delete send only the user id. Updates and adds send the full user entity.
        /// Additional shipping addresses use their own three descriptors.
        /// </summary>
        private static void InitUserServices(Hashtable methods)
        {
            // All six user descriptors are created before any entry that refers to them.
            InnerURLServices._P_UserEntityService = new WebPropertyInfos<UserEntity>();
            InnerURLServices._P_UserIdEntityService = new WebPropertyInfos<UserIdEntity>();
            InnerURLServices._P_UserListEntityService = new WebPropertyInfos<UserListEntity>();
            InnerURLServices._P_UserAddressEntityService = new WebPropertyInfos<UserShippingAddressEntity>();
            InnerURLServices._P_UserAddressLabelsEntityService = new WebPropertyInfos<UserShippingAddressLabelsEntity>();
            InnerURLServices._P_UserAddressIdEntityService = new WebPropertyInfos<UserAddressIdEntity>();
            // UserImport, UserUpdate and UserAdd receive the same full-entity instance and post to
            // the same URL key.
            WebMethodInfo webMethodInfo1 = new WebMethodInfo("UserImport", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo1.NameMethod, webMethodInfo1);
            WebMethodInfo webMethodInfo2 = new WebMethodInfo("UserUpdate", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo2.NameMethod, webMethodInfo2);
            WebMethodInfo webMethodInfo3 = new WebMethodInfo("UserAdd", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo3.NameMethod, webMethodInfo3);
            // UserGet and UserDelete send the id descriptor. The many UserGet readers below do the
            // same.
            WebMethodInfo webMethodInfo4 = new WebMethodInfo("UserGet", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo4.NameMethod, webMethodInfo4);
            WebMethodInfo webMethodInfo5 = new WebMethodInfo("UserDelete", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo5.NameMethod, webMethodInfo5);
            // Billing and shipping address readers come in two names each, plain and "Lines", all
            // taking only the user id.
            WebMethodInfo webMethodInfo6 = new WebMethodInfo("UserGetBillingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo6.NameMethod, webMethodInfo6);
            WebMethodInfo webMethodInfo7 = new WebMethodInfo("UserGetBillingAddressLines", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo7.NameMethod, webMethodInfo7);
            WebMethodInfo webMethodInfo8 = new WebMethodInfo("UserGetShippingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo8.NameMethod, webMethodInfo8);
            WebMethodInfo webMethodInfo9 = new WebMethodInfo("UserGetShippingAddressLines", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo9.NameMethod, webMethodInfo9);
            // The name string must match the service's method name exactly as written, so it is
            // kept as is.
            WebMethodInfo webMethodInfo10 = new WebMethodInfo("UserGetFisrtName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo10.NameMethod, webMethodInfo10);
            WebMethodInfo webMethodInfo11 = new WebMethodInfo("UserGetLastName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo11.NameMethod, webMethodInfo11);
            WebMethodInfo webMethodInfo12 = new WebMethodInfo("UserGetPassword", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo12.NameMethod, webMethodInfo12);
            WebMethodInfo webMethodInfo13 = new WebMethodInfo("UserGetCompanyName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo13.NameMethod, webMethodInfo13);
            WebMethodInfo webMethodInfo14 = new WebMethodInfo("UserGetCompanyVATNumber", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo14.NameMethod, webMethodInfo14);
            WebMethodInfo webMethodInfo15 = new WebMethodInfo("UserGetCategories", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo15.NameMethod, webMethodInfo15);
            WebMethodInfo webMethodInfo16 = new WebMethodInfo("UserGetLanguage", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo16.NameMethod, webMethodInfo16);
            WebMethodInfo webMethodInfo17 = new WebMethodInfo("UserGetPriceIndex", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo17.NameMethod, webMethodInfo17);
            WebMethodInfo webMethodInfo18 = new WebMethodInfo("UserGetDiscount", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo18.NameMethod, webMethodInfo18);
            WebMethodInfo webMethodInfo19 = new WebMethodInfo("UserGetDiscountGridCode", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo19.NameMethod, webMethodInfo19);
            WebMethodInfo webMethodInfo20 = new WebMethodInfo("UserGetCustomerAccount", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo20.NameMethod, webMethodInfo20);
            WebMethodInfo webMethodInfo21 = new WebMethodInfo("UserGetSubscribeToNewletters", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo21.NameMethod, webMethodInfo21);
            WebMethodInfo webMethodInfo22 = new WebMethodInfo("UserGetSalesCodeRep", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo22.NameMethod, webMethodInfo22);
            WebMethodInfo webMethodInfo23 = new WebMethodInfo("UserGetEmail", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo23.NameMethod, webMethodInfo23);
            WebMethodInfo webMethodInfo24 = new WebMethodInfo("UserGetBirthDate", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo24.NameMethod, webMethodInfo24);
            WebMethodInfo webMethodInfo25 = new WebMethodInfo("UserGetFiscalCode", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo25.NameMethod, webMethodInfo25);
            // Billing and shipping address updates, in both plain and "Lines" form, send the full
            // user entity.
            WebMethodInfo webMethodInfo26 = new WebMethodInfo("UserUpdateBillingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo26.NameMethod, webMethodInfo26);
            WebMethodInfo webMethodInfo27 = new WebMethodInfo("UserUpdateBillingAddressLines", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo27.NameMethod, webMethodInfo27);
            WebMethodInfo webMethodInfo28 = new WebMethodInfo("UserUpdateShippingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo28.NameMethod, webMethodInfo28);
            WebMethodInfo webMethodInfo29 = new WebMethodInfo("UserUpdateShippingAddressLines", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo29.NameMethod, webMethodInfo29);
            // UserUpdateFisrtName uses the same spelling as UserGetFisrtName, so callers must use
            // it exactly for both.
            WebMethodInfo webMethodInfo30 = new WebMethodInfo("UserUpdateFisrtName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo30.NameMethod, webMethodInfo30);
            WebMethodInfo webMethodInfo31 = new WebMethodInfo("UserUpdateLastName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo31.NameMethod, webMethodInfo31);
            WebMethodInfo webMethodInfo32 = new WebMethodInfo("UserUpdatePassword", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo32.NameMethod, webMethodInfo32);
            WebMethodInfo webMethodInfo33 = new WebMethodInfo("UserUpdateCompanyName", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo33.NameMethod, webMethodInfo33);
            WebMethodInfo webMethodInfo34 = new WebMethodInfo("UserUpdateCompanyVATNumber", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo34.NameMethod, webMethodInfo34);
            WebMethodInfo webMethodInfo35 = new WebMethodInfo("UserUpdateCategories", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo35.NameMethod, webMethodInfo35);
            WebMethodInfo webMethodInfo36 = new WebMethodInfo("UserUpdateLanguage", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo36.NameMethod, webMethodInfo36);
            WebMethodInfo webMethodInfo37 = new WebMethodInfo("UserUpdatePriceIndex", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo37.NameMethod, webMethodInfo37);
            WebMethodInfo webMethodInfo38 = new WebMethodInfo("UserUpdateDiscount", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo38.NameMethod, webMethodInfo38);
            WebMethodInfo webMethodInfo39 = new WebMethodInfo("UserUpdateDiscountGridCode", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo39.NameMethod, webMethodInfo39);
            WebMethodInfo webMethodInfo40 = new WebMethodInfo("UserUpdateCustomerAccount", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo40.NameMethod, webMethodInfo40);
            WebMethodInfo webMethodInfo41 = new WebMethodInfo("UserUpdateSubscribeToNewletters", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo41.NameMethod, webMethodInfo41);
            WebMethodInfo webMethodInfo42 = new WebMethodInfo("UserUpdateSalesCodeRep", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo42.NameMethod, webMethodInfo42);
            WebMethodInfo webMethodInfo43 = new WebMethodInfo("UserUpdateEmail", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo43.NameMethod, webMethodInfo43);
            WebMethodInfo webMethodInfo44 = new WebMethodInfo("UserUpdateFiscalCode", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo44.NameMethod, webMethodInfo44);
            WebMethodInfo webMethodInfo45 = new WebMethodInfo("UserUpdateBirthDate", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo45.NameMethod, webMethodInfo45);
            // UserGetList takes the list descriptor.
            WebMethodInfo webMethodInfo46 = new WebMethodInfo("UserGetList", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserListEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo46.NameMethod, webMethodInfo46);
            // Additional shipping addresses use three descriptors: the address entity to update,
            // the labels entity to sync and the address id to delete.
            WebMethodInfo webMethodInfo47 = new WebMethodInfo("UserUpdateAdditionalShippingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserAddressEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo47.NameMethod, webMethodInfo47);
            WebMethodInfo webMethodInfo48 = new WebMethodInfo("UserSyncShippingAddresses", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserAddressLabelsEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo48.NameMethod, webMethodInfo48);
            // Deleting an additional address sends only the address id, not the user entity.
            WebMethodInfo webMethodInfo49 = new WebMethodInfo("UserDeleteShippingAddress", ContextUrl.Url("URL_UserServices"), InnerURLServices._P_UserAddressIdEntityService, ModeSendValue.Form);
            methods.Add(webMethodInfo49.NameMethod, webMethodInfo49);
        }
    }
}
