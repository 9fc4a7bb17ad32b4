/*
 * Holds two parallel sets of lookup constants for web service operations: string constants whose
 * text matches their field name, grouped by service area at namespace level, and integer codes
 * nested inside IdentifierServices. Each integer code is a compile-time sum of a private per-area
 * base in CodeBase and a small offset, so the thousands band shows the area and the low digits
 * show the operation. Many class names appear in both places, so a reference reaches the string or
 * the integer version depending on qualification and on where it is written. Every member is a
 * const, and C# embeds const values in the code that reads them, so a changed value reaches other
 * assemblies only after they are recompiled.
 */
using System.Collections.Generic;

namespace Ox.InternalConstants.WebServices {
    #region Acount Identity Services
    /// <summary>
    /// Each string value here is spelled exactly like its field name. When editing, keep the value
    /// and the field name in step, because code that compares or looks up by text sees only the
    /// value. The integer class with the same name inside IdentifierServices has members with the
    /// same two names, 200010 and 200020.
    /// </summary>
    public static class AccountIdentityServices {

        /// <summary>
        /// "AccountSettingGet"
        /// </summary>
        public const string AccountSettingGet = "AccountSettingGet";

        /// <summary>
        /// "AccountPropertiesGet"
        /// </summary>
        public const string AccountPropertiesGet = "AccountPropertiesGet";
    }
    #endregion

    #region Authentication Service
    /// <summary>
    /// Holds a method name, GetToken, and a service name, TokenServices, as plain text. The integer
    /// counterpart inside IdentifierServices is named AuthenticationService, in the singular, and
    /// its members have different names (ValnetiaAuthentication, WSAuthentication). Matching these
    /// strings to numeric codes by name therefore does not work for this area.
    /// </summary>
    public static class AuthenticationServices {

        /// <summary>
        /// "GetToken"
        /// </summary>
        public const string GetToken = "GetToken";

        /// <summary>
        /// "TokenServices"
        /// </summary>
        public const string TokenServices = "TokenServices";
    }
    #endregion

    #region Campaign Tracking Services
    /// <summary>
    /// Both names have integer namesakes in IdentifierServices.CampaignTrackingServices:
    /// CampaignTrackingGet is 54010 there and CampaignTrackingGetList is 54020.
    /// </summary>
    public static class CampaignTrackingServices {

        /// <summary>
        /// "CampaignTrackingGet"
        /// </summary>
        public const string CampaignTrackingGet = "CampaignTrackingGet";

        /// <summary>
        /// "CampaignTrackingGetList"
        /// </summary>
        public const string CampaignTrackingGetList = "CampaignTrackingGetList";
    }
    #endregion

    #region Discount Rule Services

    /// <summary>
    /// All five names here have members of the same name in
    /// IdentifierServices.DiscountRuleServices, where they range from 35211 to 35241. The integer
    /// class groups them by tens digit, while this class lists them in its own order, so
    /// declaration order carries no meaning in either class.
    /// </summary>
    public static class DiscountRuleServices {

        #region Web Method Name
        /// <summary>
        /// "DiscountRuleLinkToProductPriceUpdate"
        /// </summary>
        public const string DiscountRuleLinkToProductPriceUpdate = "DiscountRuleLinkToProductPriceUpdate";

        /// <summary>
        /// "DiscountRuleCustomPriceUpdate"
        /// </summary>
        public const string DiscountRuleCustomPriceUpdate = "DiscountRuleCustomPriceUpdate";

        /// <summary>
        /// "DiscountRuleProductFamilyCustomPriceUpdate"
        /// </summary>
        public const string DiscountRuleProductFamilyCustomPriceUpdate = "DiscountRuleProductFamilyCustomPriceUpdate";

        /// <summary>
        /// "DiscountRuleDelete"
        /// </summary>
        public const string DiscountRuleDelete = "DiscountRuleDelete";

        /// <summary>
        /// "DiscountRuleUpdateComputeMode"
        /// </summary>
        public const string DiscountRuleUpdateComputeMode = "DiscountRuleUpdateComputeMode";
        
        #endregion
    } 
    #endregion

    #region IdentifierServices
    /// <summary>
    /// Container for integer operation codes. Its nested classes reuse names of the namespace-level
    /// string classes, so inside this class's body an unqualified name such as OrderServices binds
    /// to the nested integer class and hides the string class; to reach the strings from here,
    /// qualify them with the namespace. The compiler does not check that two const values differ.
    /// Before adding a member, compare its value by hand with the others in the same band and with
    /// the base-plus-digit values in CodeBase.
    /// </summary>
    public static class IdentifierServices {

        #region class codebase and code

        /// <summary>
        /// Codes are CodeBase_AccountIdentityServices plus an offset: 200000 + 10 = 200010 and
        /// 200000 + 20 = 200020. The next base, CodeBase_MobileProperties, is 200100. Offsets here
        /// must therefore stay below 100, or they run into the mobile-properties band.
        /// </summary>
        public static class AccountIdentityServices {
            /// <summary>
            /// 200010
            /// </summary>
            public const int AccountSettingGet = CodeBase.CodeBase_AccountIdentityServices + 10;

            /// <summary>
            /// 200020
            /// </summary>
            public const int AccountPropertiesGet = CodeBase.CodeBase_AccountIdentityServices + 20;
        }

        /// <summary>
        /// ValnetiaAuthentication is 10000 + 11 = 10011 and WSAuthentication is 10000 + 10 = 10010.
        /// The same band already holds CodeBase_GetAuthentication (10000) and
        /// CodeBase_SetAuthentication (10001) at offsets 0 and 1. New authentication codes can use
        /// any offset below 10000 not taken, because CodeBase_Image starts the next band at 20000.
        /// </summary>
        public static class AuthenticationService {
            /// <summary>
            /// 10011
            /// </summary>
            public const int ValnetiaAuthentication = CodeBase.CodeBase_Authentication + 11;
            /// <summary>
            /// 10010
            /// </summary>
            public const int WSAuthentication = CodeBase.CodeBase_Authentication + 10;
        }

        /// <summary>
        /// CampaignTrackingGet is 54000 + 10 = 54010 and CampaignTrackingGetList is 54000 + 20 =
        /// 54020. CodeBase_GetCampaignTracking takes 54000 itself. CodeBase_ProgressState caps this
        /// band at 55000.
        /// </summary>
        public static class CampaignTrackingServices {
            /// <summary>
            /// 54010
            /// </summary>
            public const int CampaignTrackingGet = CodeBase.CodeBase_CampaignTracking + 10;

            /// <summary>
            /// 54020
            /// </summary>
            public const int CampaignTrackingGetList = CodeBase.CodeBase_CampaignTracking + 20;
        }

        /// <summary>
        /// Private, so only code inside IdentifierServices can read the bases. Callers outside see
        /// only the finished codes of the sibling classes. The sibling classes above refer to this
        /// class before it is declared. That is legal because C# resolves const fields by
        /// dependency and not by text order, as long as no const depends on itself.
        /// </summary>
        private static class CodeBase {

            /// <summary>
            /// 0
            /// </summary>
            public const int CodeGet    = 0;

            /// <summary>
            /// 1
            /// </summary>
            public const int CodeSet    = 1;

            /// <summary>
            /// 2
            /// </summary>
            public const int CodeDelete = 2;

            #region codebase keys

            /// <summary>
            /// Its value 0 equals CodeGet, so the two cannot be told apart once reduced to a bare
            /// integer.
            /// </summary>
            public const int CodeBase_Error                 = 0;
            /// <summary>
            /// Band 10000–19999, ending where CodeBase_Image starts. In use are 10000 and 10001
            /// (get/set here) and 10010 and 10011 (AuthenticationService).
            /// </summary>
            public const int CodeBase_Authentication        = 10000;
            /// <summary>
            /// Band 20000–20999, ending at CodeBase_ImagesList. ImageGalleryServices.ImageDelete
            /// adds 2 and so lands on 20002, the same number as CodeBase_DeleteImage (20000 +
            /// CodeDelete). The import codes take 20011, 20021 and 20031.
            /// </summary>
            public const int CodeBase_Image                 = 20000;
            /// <summary>
            /// Band 21000 upward. The next larger base is CodeBase_Product at 30000. ImagesListAdd
            /// (21001) equals CodeBase_SetImagesList and ImagesListDelete (21002) equals
            /// CodeBase_DeleteImagesList, because the nested class adds 1 and 2, the same digits as
            /// CodeSet and CodeDelete.
            /// </summary>
            public const int CodeBase_ImagesList            = 21000;
            /// <summary>
            /// Band 30000–30999, ending at CodeBase_CharacteristicsProduct. ProductServices uses
            /// offsets up to 421 (ProductV2Import = 30421), which leaves offsets 422–999 before the
            /// next base.
            /// </summary>
            public const int CodeBase_Product               = 30000;
            /// <summary>
            /// Band 31000 to 32099, since the next larger base is CodeBase_OptionValues. It holds
            /// 31000, 31001 and 31011 (ProductCharacteristicsServices.SetCharacteristicsProduct).
            /// </summary>
            public const int CodeBase_CharacteristicsProduct= 31000;
            /// <summary>
            /// Only 100 below CodeBase_OptionTypes, so option-value offsets must stay under 100. In
            /// use are 32100 (get) and 32110 (OptionValuesGet).
            /// </summary>
            public const int CodeBase_OptionValues          = 32100;
            /// <summary>
            /// Band runs up to CodeBase_ProductWebBlock at 33000. In use are 32200 and 32210
            /// (OptionTypesGet).
            /// </summary>
            public const int CodeBase_OptionTypes           = 32200;
            /// <summary>
            /// In use are 33001 (CodeBase_SetProductWebBlock) and 33021 (ProductWebBlockUpdate).
            /// CodeBase_ProductOptProperties caps this band at 34000.
            /// </summary>
            public const int CodeBase_ProductWebBlock       = 33000;
            /// <summary>
            /// In use are 34001 (CodeBase_SetProductOptProperties) and 34011
            /// (ProductOptionLayoutUpdate). CodeBase_ProductRemoteURL caps this band at 35000.
            /// </summary>
            public const int CodeBase_ProductOptProperties  = 34000;
            /// <summary>
            /// Sits only 100 below CodeBase_ProductBundle, so remote-URL offsets must stay under
            /// 100. In use are 35001 and 35011.
            /// </summary>
            public const int CodeBase_ProductRemoteURL      = 35000;
            /// <summary>
            /// Band 35100–35199, ending at CodeBase_DiscountRule. In use are 35100, 35101, 35110
            /// and 35111.
            /// </summary>
            public const int CodeBase_ProductBundle         = 35100;
            /// <summary>
            /// Band 35200–35299, ending at CodeBase_ProductPackaging. It holds 35200 to 35202 from
            /// CodeBase and the DiscountRuleServices codes 35211, 35212, 35221, 35231 and 35241.
            /// </summary>
            public const int CodeBase_DiscountRule          = 35200;
            /// <summary>
            /// In use are 35301, 35302, 35311 and 35312. The next larger base is CodeBase_Users at
            /// 40000, so this band has far more room than the 100-wide bands just below it.
            /// </summary>
            public const int CodeBase_ProductPackaging      = 35300;

            /// <summary>
            /// Band 40000–49999, ending at CodeBase_ProductCategory. UserServices uses offsets up
            /// to 261 (UserSyncShippingAddresses = 40261), and CodeBase adds 40000, 40001 and
            /// 40002.
            /// </summary>
            public const int CodeBase_Users                 = 40000;

            /// <summary>
            /// Band 60000–60999, ending at CodeBase_Quotation. OrderServices reaches offset 170
            /// (OrderGetManuallyConfirmed = 60170).
            /// </summary>
            public const int CodeBase_Order                 = 60000;
            /// <summary>
            /// Band 61000 up to CodeBase_ProgressStateLog at 62300. QuotationServices reaches
            /// 61060, and CodeBase adds 61000 and 61002.
            /// </summary>
            public const int CodeBase_Quotation             = 61000;

            /// <summary>
            /// Declared next to the order bases although its value lies above them. Only values
            /// matter for const fields, so moving this line does not change any code. In use are
            /// 62300 and 62310.
            /// </summary>
            public const int CodeBase_ProgressStateLog      = 62300;

            /// <summary>
            /// Declared after the 60000-range bases but numerically lower. The gap to the next
            /// band, CodeBase_ShippingType at 51000, comes from values and not from position. It
            /// holds 50000 to 50002 and 50010, 50011, 50021 and 50031.
            /// </summary>
            public const int CodeBase_ProductCategory       = 50000;
            /// <summary>
            /// In use are 51000, 51010 and 51020. CodeBase_SalesRep caps the band at 52000.
            /// </summary>
            public const int CodeBase_ShippingType          = 51000;
            /// <summary>
            /// In use are 52000 to 52002 from CodeBase and 52010, 52011, 52020, 52021 and 52031
            /// from SalesRepServices. CodeBase_TaxRate caps the band at 53000.
            /// </summary>
            public const int CodeBase_SalesRep              = 52000;
            /// <summary>
            /// In use are 53000 and 53010 (TaxRateGetList). CodeBase_CampaignTracking caps the band
            /// at 54000.
            /// </summary>
            public const int CodeBase_TaxRate               = 53000;
            /// <summary>
            /// In use are 54000, 54010 and 54020. CodeBase_ProgressState caps the band at 55000.
            /// </summary>
            public const int CodeBase_CampaignTracking      = 54000;
            /// <summary>
            /// In use are 55000, 55010 and 55020. The next larger base is CodeBase_Order at 60000.
            /// </summary>
            public const int CodeBase_ProgressState         = 55000;

            /// <summary>
            /// In use are 170000, 170010 and 170020. The next larger base is
            /// CodeBase_AccountIdentityServices at 200000.
            /// </summary>
            public const int CodeBase_WebStat               = 170000;

            /// <summary>
            /// Shares its name, apart from the prefix, with the nested AccountIdentityServices
            /// class, which reads it to produce 200010 and 200020. CodeBase_MobileProperties sits
            /// 100 higher.
            /// </summary>
            public const int CodeBase_AccountIdentityServices = 200000;
            /// <summary>
            /// Only 100 below CodeBase_AccessRights, so offsets must stay under 100. In use is
            /// 200110 (MobilePropertiesGetLogoUrl).
            /// </summary>
            public const int CodeBase_MobileProperties  = 200100;
            /// <summary>
            /// The only value built on it is CodeBase_GetAccessRights, which is 200200 + CodeGet =
            /// 200200.
            /// </summary>
            public const int CodeBase_AccessRights = 200200;
            /// <summary>
            /// In use are CodeBase_GetModuleInfo (200300) and ModuleInfoServices.ModuleInfoGet
            /// (200310).
            /// </summary>
            public const int CodeBase_Module = 200300;
            #endregion
            #region Code Base and code 32bits

            /// <summary>
            /// 31000
            /// </summary>
            public const int CodeBase_GetCharacteristicsProduct = CodeBase_CharacteristicsProduct + CodeGet;
            /// <summary>
            /// 31001
            /// </summary>
            public const int CodeBase_SetCharacteristicsProduct = CodeBase_CharacteristicsProduct + CodeSet;

            /// <summary>
            /// 10000
            /// </summary>
            public const int CodeBase_GetAuthentication     = CodeBase_Authentication + CodeGet;
            /// <summary>
            /// 10001
            /// </summary>
            public const int CodeBase_SetAuthentication     = CodeBase_Authentication + CodeSet;

            /// <summary>
            /// 30000
            /// </summary>
            public const int CodeBase_GetProduct            = CodeBase_Product + CodeGet;
            /// <summary>
            /// 30001
            /// </summary>
            public const int CodeBase_SetProduct            = CodeBase_Product + CodeSet;
            /// <summary>
            /// 30002
            /// </summary>
            public const int CodeBase_DeleteProducts = CodeBase_Product + CodeDelete;

            /// <summary>
            /// 40000
            /// </summary>
            public const int CodeBase_GetUsers              = CodeBase_Users + CodeGet;
            /// <summary>
            /// 40001
            /// </summary>
            public const int CodeBase_SetUsers              = CodeBase_Users + CodeSet;
            /// <summary>
            /// 40002
            /// </summary>
            public const int CodeBase_DeleteUsers = CodeBase_Users + CodeDelete;

            /// <summary>
            /// 20001
            /// </summary>
            public const int CodeBase_SetImage              = CodeBase_Image + CodeSet;
            /// <summary>
            /// 20000
            /// </summary>
            public const int CodeBase_GetImage = CodeBase_Image + CodeGet;
            /// <summary>
            /// 20002
            /// </summary>
            public const int CodeBase_DeleteImage = CodeBase_Image + CodeDelete;

            /// <summary>
            /// 60000
            /// </summary>
            public const int CodeBase_GetOrder = CodeBase_Order + CodeGet;
            /// <summary>
            /// 60001
            /// </summary>
            public const int CodeBase_SetOrder = CodeBase_Order + CodeSet;
            /// <summary>
            /// 60002
            /// </summary>
            public const int CodeBase_DeleteOrder = CodeBase_Order + CodeDelete;

            /// <summary>
            /// 51000
            /// </summary>
            public const int CodeBase_GetShippingType       = CodeBase_ShippingType + CodeGet;

            /// <summary>
            /// 52000
            /// </summary>
            public const int CodeBase_GetSalesRep           = CodeBase_SalesRep + CodeGet;
            /// <summary>
            /// 52001
            /// </summary>
            public const int CodeBase_SetSalesRep           = CodeBase_SalesRep + CodeSet;
            /// <summary>
            /// 52002
            /// </summary>
            public const int CodeBase_DeleteSalesRep        = CodeBase_SalesRep + CodeDelete;

            /// <summary>
            /// 55000
            /// </summary>
            public const int CodeBase_GetProgressState      = CodeBase_ProgressState + CodeGet;
            
            /// <summary>
            /// 53000
            /// </summary>
            public const int CodeBase_GetTaxRate            = CodeBase_TaxRate + CodeGet;

            /// <summary>
            /// 21001
            /// </summary>
            public const int CodeBase_SetImagesList         = CodeBase_ImagesList + CodeSet;
            /// <summary>
            /// 21000
            /// </summary>
            public const int CodeBase_GetImagesList         = CodeBase_ImagesList + CodeGet; 
            /// <summary>
            /// 21002
            /// </summary>
            public const int CodeBase_DeleteImagesList      = CodeBase_ImagesList + CodeDelete;

            /// <summary>
            /// 32100
            /// </summary>
            public const int CodeBase_GetOptionValues       = CodeBase_OptionValues + CodeGet;
            
            /// <summary>
            /// 32200
            /// </summary>
            public const int CodeBase_GetOptionTypes        = CodeBase_OptionTypes + CodeGet;


            /// <summary>
            /// 62300
            /// </summary>
            public const int CodeBase_GetProgressStateLog   = CodeBase_ProgressStateLog + CodeGet;


            /// <summary>
            /// 50000
            /// </summary>
            public const int CodeBase_GetCategory           = CodeBase_ProductCategory + CodeGet;
            /// <summary>
            /// 50001
            /// </summary>
            public const int CodeBase_SetCategory           = CodeBase_ProductCategory + CodeSet;
            /// <summary>
            /// 50002
            /// </summary>
            public const int CodeBase_DeleteCategory        = CodeBase_ProductCategory + CodeDelete;

            ///<summary>
            ///200200
            ///</summary>
            public const int CodeBase_GetAccessRights = CodeBase_AccessRights + CodeGet;

            /// <summary>
            /// 170000
            /// </summary>
            public const int CodeBase_GetWebStat            = CodeBase_WebStat + CodeGet;

            /// <summary>
            /// 33001
            /// </summary>
            public const int CodeBase_SetProductWebBlock    = CodeBase_ProductWebBlock + CodeSet;

            /// <summary>
            /// 34001
            /// </summary>
            public const int CodeBase_SetProductOptProperties= CodeBase_ProductOptProperties + CodeSet;

            /// <summary>
            /// 54000
            /// </summary>
            public const int CodeBase_GetCampaignTracking   = CodeBase_CampaignTracking + CodeGet;

            /// <summary>
            /// 200300
            /// </summary>
            public const int CodeBase_GetModuleInfo         = CodeBase_Module + CodeGet;

            /// <summary>
            /// 61000
            /// </summary>
            public const int CodeBase_GetQuotation = CodeBase_Quotation + CodeGet;
            /// <summary>
            /// 61002
            /// </summary>
            public const int CodeBase_DeleteQuotation = CodeBase_Quotation + CodeDelete;

            /// <summary>
            /// 35001
            /// </summary>
            public const int CodeBase_SetProductRemoteURL = CodeBase_ProductRemoteURL + CodeSet;

            /// <summary>
            /// 35101
            /// </summary>
            public const int CodeBase_SetProductBundle = CodeBase_ProductBundle + CodeSet;
            /// <summary>
            /// 35100
            /// </summary>
            public const int CodeBase_GetProductBundle = CodeBase_ProductBundle + CodeGet;

            /// <summary>
            /// 35201
            /// </summary>
            public const int CodeBase_SetDiscountRule = CodeBase_DiscountRule + CodeSet;
            /// <summary>
            /// 35200
            /// </summary>
            public const int CodeBase_GetDiscountRule = CodeBase_DiscountRule + CodeGet;
            /// <summary>
            /// 35202
            /// </summary>
            public const int CodeBase_DeleteDiscountRule = CodeBase_DiscountRule + CodeDelete;


            /// <summary>
            /// 35301
            /// </summary>
            public const int CodeBase_SetProductPackaging = CodeBase_ProductPackaging + CodeSet;
            /// <summary>
            /// 35302
            /// </summary>
            public const int CodeBase_DeleteProductPackaging = CodeBase_ProductPackaging + CodeDelete;
            #endregion
        }

        #endregion

        #region DiscountRuleServices
        /// <summary>
        /// The tens digit groups related operations: group 1 holds the product-price link update
        /// (35211) and the delete (35212), and groups 2 to 4 hold single updates (35221, 35231,
        /// 35241). Here the unit digit is 1 for updates and 2 for the delete, mirroring CodeSet and
        /// CodeDelete. A new discount-rule code must stay below offset 100 to remain under
        /// CodeBase_ProductPackaging.
        /// </summary>
        public static class DiscountRuleServices {

            #region Update Product Price
            /// <summary>
            /// 35211
            /// </summary>
            public const int DiscountRuleLinkToProductPriceUpdate           = CodeBase.CodeBase_DiscountRule + 11;
            #endregion

            #region customprice
            /// <summary>
            /// 35221
            /// </summary>
            public const int DiscountRuleCustomPriceUpdate                  = CodeBase.CodeBase_DiscountRule + 21;
            #endregion

            #region productfamily
            /// <summary>
            /// 35231
            /// </summary>
            public const int DiscountRuleProductFamilyCustomPriceUpdate     = CodeBase.CodeBase_DiscountRule + 31;

            #endregion

            #region computer mode

            /// <summary>
            /// 35241
            /// </summary>
            public const int DiscountRuleUpdateComputeMode                  = CodeBase.CodeBase_DiscountRule + 41;
            #endregion

            #region day
            /// <summary>
            /// 35212
            /// </summary>
            public const int DiscountRuleDelete                             = CodeBase.CodeBase_DiscountRule + 12;
            #endregion
        }
        #endregion

        #region Image Gallery
        /// <summary>
        /// Its member names match those of the namespace-level ImageServices class, even though the
        /// class names differ. The three imports sit at 20011, 20021 and 20031. ImageDelete uses
        /// offset 2 and so equals CodeBase_DeleteImage (20002).
        /// </summary>
        public static class ImageGalleryServices {

            /// <summary>
            /// 20011
            /// </summary>
            public const int ImageImport = CodeBase.CodeBase_Image + 11;

            /// <summary>
            /// 20021
            /// </summary>
            public const int ImageImportFromStrBytes = CodeBase.CodeBase_Image + 21;

            /// <summary>
            /// 20031
            /// </summary>
            public const int ImageImportFromUrl = CodeBase.CodeBase_Image + 31;

            /// <summary>
            /// 20002
            /// </summary>
            public const int ImageDelete = CodeBase.CodeBase_Image + 2;
        }
        #endregion

        #region images List
        /// <summary>
        /// ImagesListAdd is 21000 + 1 = 21001 and ImagesListDelete is 21002, the same numbers as
        /// CodeBase_SetImagesList and CodeBase_DeleteImagesList. The namespace-level class of the
        /// same name has ImagesListImport instead of an add name, so only the delete name appears
        /// in both.
        /// </summary>
        public static class ImagesListServices {

            /// <summary>
            /// 21001
            /// </summary>
            public const int ImagesListAdd      = CodeBase.CodeBase_ImagesList + 1;

            /// <summary>
            /// 21002
            /// </summary>
            public const int ImagesListDelete   = CodeBase.CodeBase_ImagesList + 2;
        }
        #endregion

        /// <summary>
        /// MobilePropertiesGetLogoUrl is 200100 + 10 = 200110, under the same name as the string
        /// constant in the namespace-level class.
        /// </summary>
        public static class MobilePropertiesServices {

            /// <summary>
            /// 200110
            /// </summary>
            public const int MobilePropertiesGetLogoUrl = CodeBase.CodeBase_MobileProperties + 10;
        }

        /// <summary>
        /// ModuleInfoGet is 200300 + 10 = 200310. The namespace-level class of the same name calls
        /// its string ModulesGet, so the two member names differ.
        /// </summary>
        public static class ModuleInfoServices {
            /// <summary>
            /// 200310
            /// </summary>
            public const int ModuleInfoGet = CodeBase.CodeBase_Module + 10;
        }

        /// <summary>
        /// OptionTypesGet is 32200 + 10 = 32210, matching the name of the namespace-level string
        /// constant.
        /// </summary>
        public static class OptionTypesServices {
            /// <summary>
            /// 32210
            /// </summary>
            public const int OptionTypesGet = CodeBase.CodeBase_OptionTypes + 10;     
        }
        /// <summary>
        /// OptionValuesGet is 32100 + 10 = 32110, matching the name of the namespace-level string
        /// constant.
        /// </summary>
        public static class OptionValuesServices {
            /// <summary>
            /// 32110
            /// </summary>
            public const int OptionValuesGet = CodeBase.CodeBase_OptionValues + 10;
        }

        #region OrderServices
        /// <summary>
        /// Read-style codes sit on multiples of ten from 60010 to 60170. Update, add and
        /// payment-request codes end in 1 (60021 to 60071), and OrderDelete is 60002, the same
        /// number as CodeBase_DeleteOrder. This class has OrderUpdatePaymentStatus and three
        /// OrderGetListFrom codes that the namespace-level OrderServices does not name. That class
        /// in turn has an OrderGetList string with no integer namesake here.
        /// </summary>
        public static class OrderServices {

            /// <summary>
            /// 60021
            /// </summary>
            public const int OrderUpdateTracking = CodeBase.CodeBase_Order + 21;

            /// <summary>
            /// 60031
            /// </summary>
            public const int OrderUpdateLogisticsServiceProvider = CodeBase.CodeBase_Order + 31;

            /// <summary>
            /// 60041
            /// </summary>
            public const int OrderUpdatePaymentStatus = CodeBase.CodeBase_Order + 41;

            /// <summary>
            /// 60051
            /// </summary>
            public const int OrderAdd = CodeBase.CodeBase_Order + 51;

            /// <summary>
            /// 60061
            /// </summary>
            public const int OrderRequestPayment = CodeBase.CodeBase_Order + 61;

            /// <summary>
            /// 60071
            /// </summary>
            public const int OrderUpdateTransportInfo = CodeBase.CodeBase_Order + 71;

            /// <summary>
            /// 60002
            /// </summary>
            public const int OrderDelete = CodeBase.CodeBase_Order + 2;


            /// <summary>
            /// 60010
            /// </summary>
            public const int OrderGet = CodeBase.CodeBase_Order + 10;

            /// <summary>
            /// 60020
            /// </summary>
            public const int OrderGetDetails = CodeBase.CodeBase_Order + 20;

            /// <summary>
            /// 60030
            /// </summary>
            public const int OrderGetListFromDate = CodeBase.CodeBase_Order + 30;
            
            /// <summary>
            /// 60040
            /// </summary>
            public const int OrderGetListFromPaymentStatusDate = CodeBase.CodeBase_Order + 40;

             /// <summary>
            /// 60050
            /// </summary>
            public const int OrderGetListFromLogitisticDate = CodeBase.CodeBase_Order + 50;

            /// <summary>
            /// 60060
            /// </summary>
            public const int OrderCount = CodeBase.CodeBase_Order + 60;

            /// <summary>
            /// 60070
            /// </summary>
            public const int OrderGetSummaryList = CodeBase.CodeBase_Order + 70;

            /// <summary>
            /// 60080
            /// </summary>
            public const int OrderGetMonthlySales = CodeBase.CodeBase_Order + 80;

            /// <summary>
            /// 60090
            /// </summary>
            public const int OrderGetWeeklySales = CodeBase.CodeBase_Order + 90;

            /// <summary>
            /// 60100
            /// </summary>
            public const int OrderGetMonthlySalesByCountry = CodeBase.CodeBase_Order + 100;

            /// <summary>
            /// 60110
            /// </summary>
            public const int OrderGetMonthlySalesByRegion = CodeBase.CodeBase_Order + 110;

            /// <summary>
            /// 60120
            /// </summary>
            public const int OrderGetMonthlySalesBySource = CodeBase.CodeBase_Order + 120;

            /// <summary>
            /// 60130
            /// </summary>
            public const int OrderGetMonthlySalesByCampaign = CodeBase.CodeBase_Order + 130;

            /// <summary>
            /// 60140
            /// </summary>
            public const int OrderGetMonthlySalesByPaymentProcessor = CodeBase.CodeBase_Order + 140;

            /// <summary>
            /// 60150
            /// </summary>
            public const int OrderGetMonthlySalesByPaymentStatus = CodeBase.CodeBase_Order + 150;

            /// <summary>
            /// 60160
            /// </summary>
            public const int OrderGetMoreDetails = CodeBase.CodeBase_Order + 160;

            /// <summary>
            /// 60170
            /// </summary>
            public const int OrderGetManuallyConfirmed = CodeBase.CodeBase_Order + 170;
        } 
        #endregion

        #region ProductBundleServices
        /// <summary>
        /// ProductGetBundledItems is 35100 + 10 = 35110 and ProductUpdateBundledItems is 35111,
        /// read and update in one tens group. The matching strings are declared twice at namespace
        /// level, in ProductBundleServices and in ProductServices, with identical text.
        /// </summary>
        public static class ProductBundleServices {

            /// <summary>
            /// 35110
            /// </summary>
            public const int ProductGetBundledItems = CodeBase.CodeBase_ProductBundle + 10;

            /// <summary>
            /// 35111
            /// </summary>
            public const int ProductUpdateBundledItems = CodeBase.CodeBase_ProductBundle + 11;
        }
        #endregion

        #region ProductCategorServices
        /// <summary>
        /// Get (50010) and Add (50011) share tens group 1, then Update 50021 and Import 50031
        /// follow. Delete uses offset 2 and so equals CodeBase_DeleteCategory (50002).
        /// </summary>
        public static class ProductCategoryServices {
            /// <summary>
            /// 50011
            /// </summary>
            public const int ProductCategoryAdd = CodeBase.CodeBase_ProductCategory + 11;

            /// <summary>
            /// 50010
            /// </summary>
            public const int ProductCategoryGet = CodeBase.CodeBase_ProductCategory + 10;

            /// <summary>
            /// 50021
            /// </summary>
            public const int ProductCategoryUpdate = CodeBase.CodeBase_ProductCategory + 21;

            /// <summary>
            /// 50031
            /// </summary>
            public const int ProductCategoryImport = CodeBase.CodeBase_ProductCategory + 31;

            /// <summary>
            /// 50002
            /// </summary>
            public const int ProductCategoryDelete = CodeBase.CodeBase_ProductCategory + 2;
        }
        #endregion

        #region Product Characteristics
        /// <summary>
        /// SetCharacteristicsProduct is 31000 + 11 = 31011. The namespace-level class of the same
        /// name calls its only string ProductCharacteristicsUpdate, so this pair is matched by
        /// meaning and not by identical member name.
        /// </summary>
        public static class ProductCharacteristicsServices {
            /// <summary>
            /// 31011
            /// </summary>
            public const int SetCharacteristicsProduct = CodeBase.CodeBase_CharacteristicsProduct + 11;
        }
        #endregion

        #region ProductOptProperties
        /// <summary>
        /// ProductOptionLayoutUpdate is 34000 + 11 = 34011. The class name, with the singular
        /// Service, is the same as that of its namespace-level string class.
        /// </summary>
        public static class ProductOptPropertiesService {

            /// <summary>
            /// 34011
            /// </summary>
            public const int ProductOptionLayoutUpdate = CodeBase.CodeBase_ProductOptProperties + 11;
        }
        #endregion        
        
        #region Product Packaging
        /// <summary>
        /// Both codes share tens group 1: ProductUpdatePackaging is 35311 and
        /// ProductDeletePackaging is 35312, with unit digits that mirror CodeSet and CodeDelete.
        /// The same two strings are declared both in the namespace-level ProductPackagingServices
        /// and in ProductServices.
        /// </summary>
        public static class ProductPackagingServices {
            
            /// <summary>
            /// 35311
            /// </summary>
            public const int ProductUpdatePackaging = CodeBase.CodeBase_ProductPackaging + 11;

            /// <summary>
            /// 35312
            /// </summary>
            public const int ProductDeletePackaging = CodeBase.CodeBase_ProductPackaging + 12;

        } 
        #endregion

        #region ProductRemoteURLServices
        /// <summary>
        /// ProductRemoteURLUpdate is 35000 + 11 = 35011. It must stay under offset 100 because
        /// CodeBase_ProductBundle starts at 35100.
        /// </summary>
        public static class ProductRemoteURLServices {

            /// <summary>
            /// 35011
            /// </summary>
            public const int ProductRemoteURLUpdate = CodeBase.CodeBase_ProductRemoteURL + 11;
        }
        #endregion
        
        #region Products Services

        /// <summary>
        /// Most product properties take one tens group, with the read code ending in 0 and the
        /// update ending in 1, as in ProductGetPrice 30070 and ProductUpdatePrice 30071. The
        /// numbered price variants do not follow their suffix: Price2 sits at 30080/30081, Price4
        /// at 30090/30091, Price1 at 30100/30101 and Price3 at 30110/30111. Deletes end in 2
        /// (30002, 30012, 30022, 30032, 30042) and reuse tens groups 0 to 4, which also hold add,
        /// update and import codes. The highest offset is 421.
        /// </summary>
        public static class ProductServices {

            /// <summary>
            /// 30011
            /// </summary>
            public const int ProductAdd = CodeBase.CodeBase_Product + 11;

            /// <summary>
            /// 30021
            /// </summary>
            public const int ProductUpdate = CodeBase.CodeBase_Product + 21;

            /// <summary>
            /// 30020
            /// </summary>
            public const int ProductGet = CodeBase.CodeBase_Product + 20;

            /// <summary>
            /// 30031
            /// </summary>
            public const int ProductV2Add = CodeBase.CodeBase_Product + 31;

            /// <summary>
            /// 30041
            /// </summary>
            public const int ProductImport = CodeBase.CodeBase_Product + 41;

            /// <summary>
            /// 30051
            /// </summary>
            public const int ProductUpdateBrand = CodeBase.CodeBase_Product + 51;

            /// <summary>
            /// 30050
            /// </summary>
            public const int ProductGetBrand = CodeBase.CodeBase_Product + 50;

            /// <summary>
            /// 30061
            /// </summary>
            public const int ProductUpdateTaxRate = CodeBase.CodeBase_Product + 61;

            /// <summary>
            /// 30060
            /// </summary>
            public const int ProductGetTaxRate = CodeBase.CodeBase_Product + 60;

            /// <summary>
            /// 30070
            /// </summary>
            public const int ProductGetPrice = CodeBase.CodeBase_Product + 70;
            /// <summary>
            /// 30071
            /// </summary>
            public const int ProductUpdatePrice = CodeBase.CodeBase_Product + 71;
            /// <summary>
            /// 30081
            /// </summary>
            public const int ProductUpdatePrice2 = CodeBase.CodeBase_Product + 81;
            /// <summary>
            /// 30080
            /// </summary>
            public const int ProductGetPrice2 = CodeBase.CodeBase_Product + 80;

            /// <summary>
            /// 30091
            /// </summary>
            public const int ProductUpdatePrice4 = CodeBase.CodeBase_Product + 91;

            /// <summary>
            /// 30090
            /// </summary>
            public const int ProductGetPrice4 = CodeBase.CodeBase_Product + 90;

            /// <summary>
            /// 30100
            /// </summary>
            public const int ProductGetPrice1 = CodeBase.CodeBase_Product + 100;

            /// <summary>
            /// 30101
            /// </summary>
            public const int ProductUpdatePrice1 = CodeBase.CodeBase_Product + 101;

            /// <summary>
            /// 30110
            /// </summary>
            public const int ProductGetPrice3 = CodeBase.CodeBase_Product + 110;

            /// <summary>
            /// 30111
            /// </summary>
            public const int ProductUpdatePrice3 = CodeBase.CodeBase_Product + 111;

            /// <summary>
            /// 30131
            /// </summary>
            public const int ProductUpdateAllPrices = CodeBase.CodeBase_Product + 131;

            /// <summary>
            /// 30130
            /// </summary>
            public const int ProductGetAllPrices = CodeBase.CodeBase_Product + 130;

            /// <summary>
            /// 30141
            /// </summary>
            public const int ProductUpdateLanguage = CodeBase.CodeBase_Product + 141;

            /// <summary>
            /// 30140
            /// </summary>
            public const int ProductGetLanguage = CodeBase.CodeBase_Product + 140;

            /// <summary>
            /// 30150
            /// </summary>
            public const int ProductGetName         = CodeBase.CodeBase_Product + 150;

            /// <summary>
            /// 30151
            /// </summary>
            public const int ProductUpdateName      = CodeBase.CodeBase_Product + 151;

            /// <summary>
            /// 30160
            /// </summary>
            public const int ProductGetItemInStock  = CodeBase.CodeBase_Product + 160;

            /// <summary>
            /// 30161
            /// </summary>
            public const int ProductUpdateItemInStock = CodeBase.CodeBase_Product + 161;

            /// <summary>
            /// 30171
            /// </summary>
            public const int ProductUpdateDescriptions      = CodeBase.CodeBase_Product + 171;

            /// <summary>
            /// 30170
            /// </summary>
            public const int ProductGetDescriptions         = CodeBase.CodeBase_Product + 170;

            /// <summary>
            /// 30181
            /// </summary>
            public const int ProductUpdateImagesFileName    = CodeBase.CodeBase_Product + 181;

            /// <summary>
            /// 30180
            /// </summary>
            public const int ProductGetImageFilesName       = CodeBase.CodeBase_Product + 180;

            /// <summary>
            /// 30191
            /// </summary>
            public const int ProductUpdateEcoTaxTI = CodeBase.CodeBase_Product + 191;

            /// <summary>
            /// 30190
            /// </summary>
            public const int ProductGetEcoTaxTI = CodeBase.CodeBase_Product + 190;

            /// <summary>
            /// 30201
            /// </summary>
            public const int ProductUpdateQuantityInStock  = CodeBase.CodeBase_Product + 201;

            /// <summary>
            /// 30200
            /// </summary>
            public const int ProductGetQuantityInStock     = CodeBase.CodeBase_Product + 200;

            /// <summary>
            /// 30211
            /// </summary>
            public const int ProductUpdateHandling         = CodeBase.CodeBase_Product + 211;

            /// <summary>
            /// 30210
            /// </summary>
            public const int ProductGetHandling            = CodeBase.CodeBase_Product + 210;

            /// <summary>
            /// 30221
            /// </summary>
            public const int ProductUpdateAvailability      = CodeBase.CodeBase_Product + 221;

            /// <summary>
            /// 30220
            /// </summary>
            public const int ProductGetAvailability         = CodeBase.CodeBase_Product + 220;

            /// <summary>
            /// 30231
            /// </summary>
            public const int ProductUpdateSEOProperties     = CodeBase.CodeBase_Product + 231;

            /// <summary>
            /// 30230
            /// </summary>
            public const int ProductGetSEOProperties        = CodeBase.CodeBase_Product + 230;

            /// <summary>
            /// 30241
            /// </summary>
            public const int ProductUpdateWeightAndDimensions = CodeBase.CodeBase_Product + 241;

            /// <summary>
            /// 30240
            /// </summary>
            public const int ProductGetWeightAndDimensions  = CodeBase.CodeBase_Product + 240;

            /// <summary>
            /// 30251
            /// </summary>
            public const int ProductUpdateQuantityReorder   = CodeBase.CodeBase_Product + 251;

            /// <summary>
            /// 30250
            /// </summary>
            public const int ProductGetQuantityReorder       = CodeBase.CodeBase_Product + 250;

            /// <summary>
            /// 30261
            /// </summary>
            public const int ProductUpdateDiscountPrice       = CodeBase.CodeBase_Product + 261;

            /// <summary>
            /// 30260
            /// </summary>
            public const int ProductGetDiscountPrice          = CodeBase.CodeBase_Product + 260;

            /// <summary>
            /// 30271
            /// </summary>
            public const int ProductUpdateDiscountGridCode       = CodeBase.CodeBase_Product + 271;

            /// <summary>
            /// 30270
            /// </summary>
            public const int ProductGetDiscountGridCode          = CodeBase.CodeBase_Product + 270;

            /// <summary>
            /// 30281
            /// </summary>
            public const int ProductUpdateShipPrice          = CodeBase.CodeBase_Product + 281;

            /// <summary>
            /// 30280
            /// </summary>
            public const int ProductGetShipPrice             = CodeBase.CodeBase_Product + 280;

            /// <summary>
            /// 30291
            /// </summary>
            public const int ProductUpdateCategories         = CodeBase.CodeBase_Product + 291;

            /// <summary>
            /// 30290
            /// </summary>
            public const int ProductGetCategories            = CodeBase.CodeBase_Product + 290;

            /// <summary>
            /// 30301
            /// </summary>
            public const int ProductUpdateItemCode           = CodeBase.CodeBase_Product + 301;

            /// <summary>
            /// 30300
            /// </summary>
            public const int ProductGetItemCode              = CodeBase.CodeBase_Product + 300;

            /// <summary>
            /// 30310
            /// </summary>
            public const int ProductGetList                  = CodeBase.CodeBase_Product + 310;

            /// <summary>
            /// 30321
            /// </summary>
            public const int ProductUpdateEANCode            = CodeBase.CodeBase_Product + 321;

            /// <summary>
            /// 30320
            /// </summary>
            public const int ProductGetEANCode               = CodeBase.CodeBase_Product + 320;

            /// <summary>
            /// 30331
            /// </summary>
            public const int ProductUpdateItemCondition      = CodeBase.CodeBase_Product + 331;

            /// <summary>
            /// 30330
            /// </summary>
            public const int ProductGetItemCondition         = CodeBase.CodeBase_Product + 330;

            /// <summary>
            /// 30341
            /// </summary>
            public const int ProductUpdateGuarantee          = CodeBase.CodeBase_Product + 341;

            /// <summary>
            /// 30340
            /// </summary>
            public const int ProductGetGuarantee             = CodeBase.CodeBase_Product + 340;

            /// <summary>
            /// 30351
            /// </summary>
            public const int ProductUpdateUnitsForSale       = CodeBase.CodeBase_Product + 351;

            /// <summary>
            /// 30350
            /// </summary>
            public const int ProductGetUnitsForSale          = CodeBase.CodeBase_Product + 350;

            /// <summary>
            /// 30361
            /// </summary>
            public const int ProductUpdateCost               = CodeBase.CodeBase_Product + 361;

            /// <summary>
            /// 30360
            /// </summary>
            public const int ProductGetCost                  = CodeBase.CodeBase_Product + 360;

            /// <summary>
            /// 30371
            /// </summary>
            public const int ProductUpdateItemStockList      = CodeBase.CodeBase_Product + 371;

            /// <summary>
            /// 30381
            /// </summary>
            public const int ProductUpdateAttributes = CodeBase.CodeBase_Product + 381;

            /// <summary>
            /// 30391
            /// </summary>
            public const int ProductAddCrossSellItem = CodeBase.CodeBase_Product + 391;

            /// <summary>
            /// 30401
            /// </summary>
            public const int ProductAddUpSellItem = CodeBase.CodeBase_Product + 401;

            /// <summary>
            /// 30411
            /// </summary>
            public const int ProductDuplicate = CodeBase.CodeBase_Product + 411;

            /// <summary>
            /// 30421
            /// </summary>
            public const int ProductV2Import = CodeBase.CodeBase_Product + 421;

            /// <summary>
            /// 30002
            /// </summary>
            public const int ProductDelete = CodeBase.CodeBase_Product + 2;

            /// <summary>
            /// 30012
            /// </summary>
            public const int ProductDeleteCrossSellItem = CodeBase.CodeBase_Product + 12;

            /// <summary>
            /// 30022
            /// </summary>
            public const int ProductDeleteUpSellItem = CodeBase.CodeBase_Product + 22;

            /// <summary>
            /// 30032
            /// </summary>
            public const int ProductDeleteAllCrossSellItems = CodeBase.CodeBase_Product + 32;

            /// <summary>
            /// 30042
            /// </summary>
            public const int ProductDeleteAllUpSellItems = CodeBase.CodeBase_Product + 42;        	
        }
        #endregion

        #region ProductWebBlock

        /// <summary>
        /// ProductWebBlockUpdate is 33000 + 21 = 33021. CodeBase_SetProductWebBlock already takes
        /// 33001 in the same band.
        /// </summary>
        public static class ProductWebBlockServices {

            /// <summary>
            /// 33021
            /// </summary>
            public const int ProductWebBlockUpdate = CodeBase.CodeBase_ProductWebBlock + 21;        	
        }
        #endregion

        #region ProgressStateLog
        /// <summary>
        /// GetOrderProgressStateLogs is 62300 + 10 = 62310, next to CodeBase_GetProgressStateLog at
        /// 62300.
        /// </summary>
        public static class ProgressStateLogServices {

            /// <summary>
            /// 62310
            /// </summary>
            public const int GetOrderProgressStateLogs = CodeBase.CodeBase_ProgressStateLog + 10;
        }
        #endregion
        
        #region ProgressStateServices

        /// <summary>
        /// ProgressStateGet is 55010 and ProgressStateGetList is 55020. Both are read-style codes
        /// ending in 0, next to CodeBase_GetProgressState at 55000.
        /// </summary>
        public static class ProgressStateServices {

            /// <summary>
            /// 55010
            /// </summary>
            public const int ProgressStateGet = CodeBase.CodeBase_ProgressState + 10;

            /// <summary>
            /// 55020
            /// </summary>
            public const int ProgressStateGetList = CodeBase.CodeBase_ProgressState + 20;
        }
        #endregion

        #region Quotation Services
        /// <summary>
        /// QuotationDelete uses offset 2 and so equals CodeBase_DeleteQuotation (61002). The read
        /// codes run from 61010 to 61060 in steps of ten. No code here ends in 1, and the
        /// namespace-level class of the same name lists only read and delete names as well.
        /// </summary>
        public static class QuotationServices {

            /// <summary>
            /// 61002
            /// </summary>
            public const int QuotationDelete = CodeBase.CodeBase_Quotation + 2;

            /// <summary>
            /// 61010
            /// </summary>
            public const int QuotationGet = CodeBase.CodeBase_Quotation + 10;

            /// <summary>
            /// 61020
            /// </summary>
            public const int QuotationGetDetails = CodeBase.CodeBase_Quotation + 20;
            /// <summary>
            /// 61030
            /// </summary>
            public const int QuotationGetMoreDetails = CodeBase.CodeBase_Quotation + 30;
            /// <summary>
            /// 61040
            /// </summary>
            public const int QuotationGetList = CodeBase.CodeBase_Quotation + 40;

            /// <summary>
            /// 61050
            /// </summary>
            public const int QuotationCount = CodeBase.CodeBase_Quotation + 50;

            /// <summary>
            /// 61060
            /// </summary>
            public const int QuotationGetSummaryList = CodeBase.CodeBase_Quotation + 60;
        }
        #endregion

        #region SalesRepServices
        /// <summary>
        /// Get (52010) and Add (52011) share tens group 1, and GetList (52020) and Import (52021)
        /// share group 2. Update is 52031 and Delete is 52002, the same number as
        /// CodeBase_DeleteSalesRep.
        /// </summary>
        public static class SalesRepServices {

            /// <summary>
            /// 52010
            /// </summary>
            public const int SalesRepGet     = CodeBase.CodeBase_SalesRep + 10;

            /// <summary>
            /// 52020
            /// </summary>
            public const int SalesRepGetList = CodeBase.CodeBase_SalesRep + 20;

            /// <summary>
            /// 52011
            /// </summary>
            public const int SalesRepAdd     = CodeBase.CodeBase_SalesRep + 11;

            /// <summary>
            /// 52021
            /// </summary>
            public const int SalesRepImport  = CodeBase.CodeBase_SalesRep + 21;

            /// <summary>
            /// 52031
            /// </summary>
            public const int SalesRepUpdate  = CodeBase.CodeBase_SalesRep + 31;

            /// <summary>
            /// 52002
            /// </summary>
            public const int SalesRepDelete  = CodeBase.CodeBase_SalesRep + 2;
        }
        #endregion

        #region ShippingTypes

        /// <summary>
        /// ShippingTypeGet is 51000 + 10 = 51010 and ShippingTypeGetList is 51020. No
        /// namespace-level string class with this name is declared alongside.
        /// </summary>
        public static class ShippingTypeServices {
            /// <summary>
            /// 51010
            /// </summary>
            public const int ShippingTypeGet        = CodeBase.CodeBase_ShippingType + 10;

            /// <summary>
            /// 51020
            /// </summary>
            public const int ShippingTypeGetList    = CodeBase.CodeBase_ShippingType + 20;
        }
        #endregion

        #region TaxRates

        /// <summary>
        /// TaxRateGetList is 53000 + 10 = 53010. It is the only code here besides
        /// CodeBase_GetTaxRate (53000).
        /// </summary>
        public static class TaxRateServices {
            /// <summary>
            /// 53010
            /// </summary>
            public const int TaxRateGetList         = CodeBase.CodeBase_TaxRate + 10;
        }
        #endregion

        #region Users

        /// <summary>
        /// For most properties the read code ends in 0 and the update ends in 1 in a shared tens
        /// group, as in UserGetEmail 40170 and UserUpdateEmail 40171. Deletes use 40012 and 40022.
        /// UserGetList (40220) has no update partner. The highest code is UserSyncShippingAddresses
        /// at 40261, well under the 50000 base.
        /// </summary>
        public static class UserServices {

            /// <summary>
            /// 40011
            /// </summary>
            public const int UserAdd = CodeBase.CodeBase_Users + 11;

            /// <summary>
            /// 40010
            /// </summary>
            public const int UserGet = CodeBase.CodeBase_Users + 10;

            /// <summary>
            /// 40021
            /// </summary>
            public const int UserUpdate = CodeBase.CodeBase_Users + 21;

            /// <summary>
            /// 40031
            /// </summary>            
            public const int UserImport = CodeBase.CodeBase_Users + 31;

            /// <summary>
            /// 40040
            /// </summary>            
            public const int UserGetBillingAddress = CodeBase.CodeBase_Users + 40;

            /// <summary>
            /// 40041
            /// </summary>            
            public const int UserUpdateBillingAddress = CodeBase.CodeBase_Users + 41;

            /// <summary>
            /// 40050
            /// </summary>            
            public const int UserGetShippingAddress = CodeBase.CodeBase_Users + 50;

            /// <summary>
            /// 40051
            /// </summary>            
            public const int UserUpdateShippingAddress = CodeBase.CodeBase_Users + 51;

            /// <summary>
            /// 40060
            /// </summary>            
            public const int UserGetShippingAddressLines = CodeBase.CodeBase_Users + 60;

            /// <summary>
            /// 40061
            /// </summary>            
            public const int UserUpdateShippingAddressLines = CodeBase.CodeBase_Users + 61;

            /// <summary>
            /// 40071
            /// </summary>            
            public const int UserUpdateFisrtName = CodeBase.CodeBase_Users + 71;

            /// <summary>
            /// 40070
            /// </summary>            
            public const int UserGetFisrtName = CodeBase.CodeBase_Users + 70;

            /// <summary>
            /// 40081
            /// </summary>            
            public const int UserUpdateLastName = CodeBase.CodeBase_Users + 81;

            /// <summary>
            /// 40080
            /// </summary>            
            public const int UserGetLastName = CodeBase.CodeBase_Users + 80;

            /// <summary>
            /// 40091
            /// </summary>            
            public const int UserUpdatePassword = CodeBase.CodeBase_Users + 91;

            /// <summary>
            /// 40090
            /// </summary>            
            public const int UserGetPassword = CodeBase.CodeBase_Users + 90;

            /// <summary>
            /// 40101
            /// </summary>            
            public const int UserUpdateCompanyName = CodeBase.CodeBase_Users + 101;

            /// <summary>
            /// 40100
            /// </summary>            
            public const int UserGetCompanyName = CodeBase.CodeBase_Users + 100;

            /// <summary>
            /// 40111
            /// </summary>            
            public const int UserUpdateCompanyVATNumber = CodeBase.CodeBase_Users + 111;

            /// <summary>
            /// 40110
            /// </summary>            
            public const int UserGetCompanyVATNumber = CodeBase.CodeBase_Users + 110;

            /// <summary>
            /// 40121
            /// </summary>            
            public const int UserUpdateCategories = CodeBase.CodeBase_Users + 121;

            /// <summary>
            /// 40120
            /// </summary>            
            public const int UserGetCategories = CodeBase.CodeBase_Users + 120;

            /// <summary>
            /// 40131
            /// </summary>            
            public const int UserUpdateLanguage = CodeBase.CodeBase_Users + 131;

            /// <summary>
            /// 40130
            /// </summary>            
            public const int UserGetLanguage = CodeBase.CodeBase_Users + 130;

            /// <summary>
            /// 40141
            /// </summary>            
            public const int UserUpdatePriceIndex = CodeBase.CodeBase_Users + 141;

            /// <summary>
            /// 40140
            /// </summary>            
            public const int UserGetPriceIndex = CodeBase.CodeBase_Users + 140;

            /// <summary>
            /// 40151
            /// </summary>            
            public const int UserUpdateCustomerAccount = CodeBase.CodeBase_Users + 151;

            /// <summary>
            /// 40150
            /// </summary>            
            public const int UserGetCustomerAccount = CodeBase.CodeBase_Users + 150;

            /// <summary>
            /// 40161
            /// </summary>            
            public const int UserUpdateSubscribeToNewletters = CodeBase.CodeBase_Users + 161;

            /// <summary>
            /// 40160
            /// </summary>            
            public const int UserGetSubscribeToNewletters = CodeBase.CodeBase_Users + 160;

            /// <summary>
            /// 40171
            /// </summary>            
            public const int UserUpdateEmail = CodeBase.CodeBase_Users + 171;

            /// <summary>
            /// 40170
            /// </summary>            
            public const int UserGetEmail = CodeBase.CodeBase_Users + 170;

            /// <summary>
            /// 40181
            /// </summary>            
            public const int UserUpdateSalesCodeRep = CodeBase.CodeBase_Users + 181;

            /// <summary>
            /// 40180
            /// </summary>            
            public const int UserGetSalesCodeRep = CodeBase.CodeBase_Users + 180;

            /// <summary>
            /// 40191
            /// </summary>            
            public const int UserUpdateBillingAddressLines = CodeBase.CodeBase_Users + 191;

            /// <summary>
            /// 40190
            /// </summary>            
            public const int UserGetBillingAddressLines = CodeBase.CodeBase_Users + 190;

            /// <summary>
            /// 40200
            /// </summary>            
            public const int UserGetDiscount = CodeBase.CodeBase_Users + 200;
            /// <summary>
            /// 40200
            /// </summary>            
            public const int UserUpdateDiscount = CodeBase.CodeBase_Users + 200;

            /// <summary>
            /// 40210
            /// </summary>
            public const int UserGetDiscountGridCode = CodeBase.CodeBase_Users + 210;
            /// <summary>
            /// 40210
            /// </summary>
            public const int UserUpdateDiscountGridCode = CodeBase.CodeBase_Users + 210;

            /// <summary>
            /// 40012
            /// </summary>
            public const int UserDelete = CodeBase.CodeBase_Users + 12;

            /// <summary>
            /// 40022
            /// </summary>
            public const int UserDeleteShippingAddress = CodeBase.CodeBase_Users + 22;

            /// <summary>
            /// 40220
            /// </summary>
            public const int UserGetList = CodeBase.CodeBase_Users + 220;

            /// <summary>
            /// 40231
            /// </summary>
            public const int UserUpdateBirthDate = CodeBase.CodeBase_Users + 231;

            /// <summary>
            /// 40230
            /// </summary>
            public const int UserGetBirthDate = CodeBase.CodeBase_Users + 230;

            /// <summary>
            /// 40241
            /// </summary>
            public const int UserUpdateFiscalCode = CodeBase.CodeBase_Users + 241;

            /// <summary>
            /// 40240
            /// </summary>
            public const int UserGetFiscalCode = CodeBase.CodeBase_Users + 240;

            /// <summary>
            /// 40251
            /// </summary>
            public const int UserUpdateAdditionalShippingAddress = CodeBase.CodeBase_Users + 251;

            /// <summary>
            /// 40250
            /// </summary>
            public const int UserGetShippingAddresses = CodeBase.CodeBase_Users + 250;

            /// <summary>
            /// 40261
            /// </summary>
            public const int UserSyncShippingAddresses = CodeBase.CodeBase_Users + 261;
        }
        #endregion

        /// <summary>
        /// WebStatGetMonthlyVisits is 170000 + 10 = 170010 and WebStatGetWeeklyVisits is 170020.
        /// Unlike most nested classes, it has no namespace-level string namesake here.
        /// </summary>
        public static class WebStatServices {

            /// <summary>
            /// 170010
            /// </summary>
            public const int WebStatGetMonthlyVisits = CodeBase.CodeBase_WebStat + 10;

            /// <summary>
            /// 170020
            /// </summary>
            public const int WebStatGetWeeklyVisits = CodeBase.CodeBase_WebStat + 20;
        }
    }
    #endregion

    #region Image Gallery Service
    /// <summary>
    /// The member names match IdentifierServices.ImageGalleryServices, whose codes are 20011,
    /// 20021, 20031 and 20002, although the class names differ. Code looking for a string class
    /// named after ImageGalleryServices will not find one.
    /// </summary>
    public static class ImageServices {

        /// <summary>
        /// "ImageImport"
        /// </summary>
        public const string ImageImport = "ImageImport";
        /// <summary>
        /// "ImageImportFromStrBytes"
        /// </summary>
        public const string ImageImportFromStrBytes = "ImageImportFromStrBytes";
        /// <summary>
        /// "ImageImportFromUrl"
        /// </summary>
        public const string ImageImportFromUrl = "ImageImportFromUrl";

        /// <summary>
        /// "ImageDelete"
        /// </summary>
        public const string ImageDelete = "ImageDelete";
    }
    #endregion

    #region Image List Services
    /// <summary>
    /// Shares its class name with IdentifierServices.ImagesListServices, but that class has
    /// ImagesListAdd where this one has ImagesListImport.
    /// </summary>
    public static class ImagesListServices {

        /// <summary>
        /// "ImagesListImport"
        /// </summary>
        public const string ImagesListImport = "ImagesListImport";

        /// <summary>
        /// "ImagesListDelete"
        /// </summary>
        public const string ImagesListDelete = "ImagesListDelete";
    }
    #endregion

    #region Mobile Properties

    /// <summary>
    /// Its only string shares its name with
    /// IdentifierServices.MobilePropertiesServices.MobilePropertiesGetLogoUrl (200110).
    /// </summary>
    public static class MobilePropertiesServices {

        /// <summary>
        /// "MobilePropertiesGetLogoUrl"
        /// </summary>
        public const string MobilePropertiesGetLogoUrl = "MobilePropertiesGetLogoUrl";
    }
    #endregion

    #region Module

    /// <summary>
    /// The string is ModulesGet, while the nested integer class of the same name calls its code
    /// ModuleInfoGet (200310). Matching by member name between the two fails here.
    /// </summary>
    public static class ModuleInfoServices {
        /// <summary>
        /// "ModulesGet"
        /// </summary>
        public const string ModulesGet = "ModulesGet";
    }
    #endregion

    #region Option Types Services

    /// <summary>
    /// Pairs by name with IdentifierServices.OptionTypesServices.OptionTypesGet (32210).
    /// </summary>
    public static class OptionTypesServices {

        /// <summary>
        /// "OptionTypesGet"
        /// </summary>
        public const string OptionTypesGet = "OptionTypesGet";
    }
    #endregion

    #region Option Values Services

    /// <summary>
    /// Pairs by name with IdentifierServices.OptionValuesServices.OptionValuesGet (32110).
    /// </summary>
    public static class OptionValuesServices {

        /// <summary>
        /// "OptionValuesGet"
        /// </summary>
        public const string OptionValuesGet = "OptionValuesGet";
    }
    #endregion

    #region OrderServices
    /// <summary>
    /// Most names here also appear in IdentifierServices.OrderServices. OrderGetList has no integer
    /// namesake, and the integer class has OrderUpdatePaymentStatus and the OrderGetListFrom
    /// variants, which have no string here. Member order differs between the two classes and
    /// carries no meaning.
    /// </summary>
    public static class OrderServices {

        /// <summary>
        /// "OrderUpdateLogisticsServiceProvider"
        /// </summary>
        public const string OrderUpdateLogisticsServiceProvider = "OrderUpdateLogisticsServiceProvider";

        /// <summary>
        /// "OrderUpdateTracking"
        /// </summary>
        public const string OrderUpdateTracking = "OrderUpdateTracking";

        /// <summary>
        /// "OrderGet"
        /// </summary>
        public const string OrderGet = "OrderGet";

        /// <summary>
        /// "OrderDelete"
        /// </summary>
        public const string OrderDelete = "OrderDelete";

        /// <summary>
        /// "OrderGetDetails"
        /// </summary>
        public const string OrderGetDetails = "OrderGetDetails";
        /// <summary>
        /// "OrderGetMoreDetails"
        /// </summary>
        public const string OrderGetMoreDetails = "OrderGetMoreDetails";
        /// <summary>
        /// "OrderGetList"
        /// </summary>
        public const string OrderGetList = "OrderGetList";
        

        /// <summary>
        /// "OrderGetSummaryList"
        /// </summary>
        public const string OrderGetSummaryList = "OrderGetSummaryList";

        /// <summary>
        /// "OrderCount"
        /// </summary>
        public const string OrderCount = "OrderCount";

        /// <summary>
        /// "OrderGetMonthlySales"
        /// </summary>
        public const string OrderGetMonthlySales = "OrderGetMonthlySales";

        /// <summary>
        /// "OrderGetWeeklySales"
        /// </summary>
        public const string OrderGetWeeklySales = "OrderGetWeeklySales";

        /// <summary>
        /// "OrderAdd"
        /// </summary>
        public const string OrderAdd = "OrderAdd";

        /// <summary>
        /// "OrderGetMonthlySalesByCountry"
        /// </summary>
        public const string OrderGetMonthlySalesByCountry = "OrderGetMonthlySalesByCountry";

        /// <summary>
        /// "OrderGetMonthlySalesByRegion"
        /// </summary>
        public const string OrderGetMonthlySalesByRegion = "OrderGetMonthlySalesByRegion";

        /// <summary>
        /// "OrderGetMonthlySalesBySource"
        /// </summary>
        public const string OrderGetMonthlySalesBySource = "OrderGetMonthlySalesBySource";

        /// <summary>
        /// "OrderGetMonthlySalesByCampaign"
        /// </summary>
        public const string OrderGetMonthlySalesByCampaign = "OrderGetMonthlySalesByCampaign";

        /// <summary>
        /// "OrderGetMonthlySalesByPaymentProcessor"
        /// </summary>
        public const string OrderGetMonthlySalesByPaymentProcessor = "OrderGetMonthlySalesByPaymentProcessor";

        /// <summary>
        /// "OrderGetMonthlySalesByPaymentStatus"
        /// </summary>
        public const string OrderGetMonthlySalesByPaymentStatus = "OrderGetMonthlySalesByPaymentStatus";

        /// <summary>
        /// "OrderRequestPayment"
        /// </summary>
        public const string OrderRequestPayment = "OrderRequestPayment";

        /// <summary>
        /// "OrderGetManuallyConfirmed"
        /// </summary>
        public const string OrderGetManuallyConfirmed = "OrderGetManuallyConfirmed";

        /// <summary>
        /// "OrderUpdateTransportInfo"
        /// </summary>
        public const string OrderUpdateTransportInfo = "OrderUpdateTransportInfo";
    }
    #endregion

    #region ProductBundle Services
    /// <summary>
    /// The same two text values are also declared in ProductServices. C# string equality compares
    /// content, so either field gives an equal string.
    /// </summary>
    public static class ProductBundleServices {

        /// <summary>
        /// "ProductGetBundledItems"
        /// </summary>
        public const string ProductGetBundledItems = "ProductGetBundledItems";
        
        /// <summary>
        /// "ProductUpdateBundledItems"
        /// </summary>
        public const string ProductUpdateBundledItems = "ProductUpdateBundledItems";
    }
    #endregion

    #region Product Category Services
    /// <summary>
    /// All five names also appear in IdentifierServices.ProductCategoryServices, with codes 50011,
    /// 50021, 50031, 50010 and 50002.
    /// </summary>
    public static class ProductCategoryServices {

        /// <summary>
        /// "ProductCategoryAdd"
        /// </summary>
        public const string ProductCategoryAdd = "ProductCategoryAdd";

        /// <summary>
        /// "ProductCategoryUpdate"
        /// </summary>
        public const string ProductCategoryUpdate = "ProductCategoryUpdate";

        /// <summary>
        /// "ProductCategoryImport"
        /// </summary>
        public const string ProductCategoryImport = "ProductCategoryImport";

        /// <summary>
        /// "ProductCategoryGet"
        /// </summary>
        public const string ProductCategoryGet = "ProductCategoryGet";

        /// <summary>
        /// "ProductCategoryDelete"
        /// </summary>
        public const string ProductCategoryDelete = "ProductCategoryDelete";
    }
    #endregion

    #region Product Characteristics Services
    /// <summary>
    /// Paired in meaning with
    /// IdentifierServices.ProductCharacteristicsServices.SetCharacteristicsProduct (31011), whose
    /// member name differs from this one.
    /// </summary>
    public static class ProductCharacteristicsServices {

        /// <summary>
        /// "ProductCharacteristicsUpdate"
        /// </summary>
        public const string ProductCharacteristicsUpdate = "ProductCharacteristicsUpdate";
    }
    #endregion

    #region Product Opt Properties Services

    /// <summary>
    /// Its member name is the same as in the nested integer class, where ProductOptionLayoutUpdate
    /// is 34011.
    /// </summary>
    public static class ProductOptPropertiesService {

        /// <summary>
        /// "ProductOptionLayoutUpdate"
        /// </summary>
        public const string ProductOptionLayoutUpdate = "ProductOptionLayoutUpdate";
    }
    
    #endregion

    #region Package Service
    /// <summary>
    /// The same two values are also declared at the end of ProductServices. Changing the text in
    /// one class does not change the other, so keep both in step.
    /// </summary>
    public static class ProductPackagingServices {

        /// <summary>
        /// "ProductUpdatePackaging"
        /// </summary>
        public const string ProductUpdatePackaging = "ProductUpdatePackaging";

        /// <summary>
        /// "ProductDeletePackaging"
        /// </summary>
        public const string ProductDeletePackaging = "ProductDeletePackaging";
    }
    #endregion

    #region ProductRemoteURLServices

    /// <summary>
    /// Pairs by name with IdentifierServices.ProductRemoteURLServices.ProductRemoteURLUpdate
    /// (35011).
    /// </summary>
    public static class ProductRemoteURLServices {

        /// <summary>
        /// "ProductRemoteURLUpdate"
        /// </summary>
        public const string ProductRemoteURLUpdate = "ProductRemoteURLUpdate";
    }
    #endregion

    #region Products Services

    /// <summary>
    /// Most names have a member of the same name in IdentifierServices.ProductServices, but not
    /// all. ProductAttributesUpdate corresponds in meaning to ProductUpdateAttributes (30381), and
    /// ProductUpdateItemQtyList to ProductUpdateItemStockList (30371). ProductGetAttributes and
    /// ProductUpdateLongDescription have no integer namesake, while the discount-price codes 30260
    /// and 30261 have no string here. The bundle and packaging strings at the end repeat values
    /// from their own classes.
    /// </summary>
    public static class ProductServices {

        /// <summary>
        /// "ProductAdd"
        /// </summary>
        public const string ProductAdd = "ProductAdd";
        /// <summary>
        /// "ProductV2Add"
        /// </summary>
        public const string ProductV2Add = "ProductV2Add";
        /// <summary>
        /// "ProductDuplicate"
        /// </summary>
        public const string ProductDuplicate = "ProductDuplicate";

        /// <summary>
        /// "ProductUpdate"
        /// </summary>
        public const string ProductUpdate = "ProductUpdate";
        /// <summary>
        /// "ProductImport"
        /// </summary>
        public const string ProductImport = "ProductImport";
        /// <summary>
        /// "ProductV2Import"
        /// </summary>
        public const string ProductV2Import = "ProductV2Import";
        
        /// <summary>
        /// "ProductGet"
        /// </summary>
        public const string ProductGet = "ProductGet";

        /// <summary>
        /// "ProductDelete"
        /// </summary>
        public const string ProductDelete = "ProductDelete";

        /// <summary>
        /// "ProductGetCategories"
        /// </summary>
        public const string ProductGetCategories = "ProductGetCategories";
        /// <summary>
        /// "ProductGetAllPrices"
        /// </summary>
        public const string ProductGetAllPrices = "ProductGetAllPrices";
        /// <summary>
        /// "ProductGetAttributes"
        /// </summary>
        public const string ProductGetAttributes = "ProductGetAttributes";
        /// <summary>
        /// "ProductGetAvailability"
        /// </summary>
        public const string ProductGetAvailability = "ProductGetAvailability";
        /// <summary>
        /// "ProductGetBrand"
        /// </summary>
        public const string ProductGetBrand = "ProductGetBrand";
        /// <summary>
        /// "ProductGetDescriptions"
        /// </summary>
        public const string ProductGetDescriptions = "ProductGetDescriptions";
        /// <summary>
        /// "ProductGetHandling"
        /// </summary>
        public const string ProductGetHandling = "ProductGetHandling";
        /// <summary>
        /// "ProductGetImageFilesName"
        /// </summary>
        public const string ProductGetImageFilesName = "ProductGetImageFilesName";
        /// <summary>
        /// "ProductGetItemCode"
        /// </summary>
        public const string ProductGetItemCode = "ProductGetItemCode";
        /// <summary>
        /// "ProductGetPrice"
        /// </summary>
        public const string ProductGetPrice = "ProductGetPrice";
        /// <summary>
        /// "ProductGetPrice1"
        /// </summary>
        public const string ProductGetPrice1 = "ProductGetPrice1";
        /// <summary>
        /// "ProductGetPrice2"
        /// </summary>
        public const string ProductGetPrice2 = "ProductGetPrice2";
        /// <summary>
        /// "ProductGetPrice3"
        /// </summary>
        public const string ProductGetPrice3 = "ProductGetPrice3";
        /// <summary>
        /// "ProductGetPrice4"
        /// </summary>
        public const string ProductGetPrice4 = "ProductGetPrice4";
        /// <summary>
        /// "ProductGetQuantityInStock"
        /// </summary>
        public const string ProductGetQuantityInStock = "ProductGetQuantityInStock";
        /// <summary>
        /// "ProductGetQuantityReorder"
        /// </summary>
        public const string ProductGetQuantityReorder = "ProductGetQuantityReorder";
        /// <summary>
        /// "ProductGetSEOProperties"
        /// </summary>
        public const string ProductGetSEOProperties = "ProductGetSEOProperties";
        /// <summary>
        /// "ProductGetShipPrice"
        /// </summary>
        public const string ProductGetShipPrice = "ProductGetShipPrice";
        /// <summary>
        /// "ProductGetTaxRate"
        /// </summary>
        public const string ProductGetTaxRate = "ProductGetTaxRate";
        /// <summary>
        /// "ProductGetWeightAndDimensions"
        /// </summary>
        public const string ProductGetWeightAndDimensions = "ProductGetWeightAndDimensions";
        /// <summary>
        /// "ProductGetLanguage"
        /// </summary>
        public const string ProductGetLanguage = "ProductGetLanguage";
        /// <summary>
        /// "ProductGetName"
        /// </summary>
        public const string ProductGetName = "ProductGetName";
        /// <summary>
        /// "ProductGetItemInStock"
        /// </summary>
        public const string ProductGetItemInStock = "ProductGetItemInStock";
        /// <summary>
        /// "ProductGetEcoTaxTI"
        /// </summary>
        public const string ProductGetEcoTaxTI = "ProductGetEcoTaxTI";
        /// <summary>
        /// "ProductGetDiscountGridCode"
        /// </summary>
        public const string ProductGetDiscountGridCode = "ProductGetDiscountGridCode";
        /// <summary>
        /// "ProductGetList"
        /// </summary>
        public const string ProductGetList = "ProductGetList";

        /// <summary>
        /// "ProductGetEANCode"
        /// </summary>
        public const string ProductGetEANCode = "ProductGetEANCode";

        /// <summary>
        /// "ProductGetItemCondition"
        /// </summary>
        public const string ProductGetItemCondition = "ProductGetItemCondition";

        /// <summary>
        /// "ProductGetGuarantee"
        /// </summary>
        public const string ProductGetGuarantee = "ProductGetGuarantee";

        /// <summary>
        /// "ProductGetUnitsForSale"
        /// </summary>
        public const string ProductGetUnitsForSale = "ProductGetUnitsForSale";

        /// <summary>
        /// "ProductGetCost"
        /// </summary>
        public const string ProductGetCost = "ProductGetCost";

        /// <summary>
        /// "ProductUpdateName"
        /// </summary>
        public const string ProductUpdateName = "ProductUpdateName";
        /// <summary>
        /// "ProductUpdateDescriptions"
        /// </summary>
        public const string ProductUpdateDescriptions = "ProductUpdateDescriptions";
        /// <summary>
        /// "ProductUpdateLongDescription"
        /// </summary>
        public const string ProductUpdateLongDescription = "ProductUpdateLongDescription";
        /// <summary>
        /// "ProductUpdateImagesFileName"
        /// </summary>
        public const string ProductUpdateImagesFileName = "ProductUpdateImagesFileName";
        /// <summary>
        /// "ProductUpdateBrand"
        /// </summary>
        public const string ProductUpdateBrand = "ProductUpdateBrand";
        /// <summary>
        /// "ProductUpdateSEOProperties"
        /// </summary>
        public const string ProductUpdateSEOProperties = "ProductUpdateSEOProperties";
        /// <summary>
        /// "ProductUpdateHandling"
        /// </summary>
        public const string ProductUpdateHandling = "ProductUpdateHandling";
        /// <summary>
        /// "ProductUpdateWeightAndDimensions"
        /// </summary>
        public const string ProductUpdateWeightAndDimensions = "ProductUpdateWeightAndDimensions";
        /// <summary>
        /// "ProductUpdateQuantityInStock"
        /// </summary>        
        public const string ProductUpdateQuantityInStock       = "ProductUpdateQuantityInStock";
        /// <summary>
        /// "ProductUpdateQuantityReorder"
        /// </summary>
        public const string ProductUpdateQuantityReorder        = "ProductUpdateQuantityReorder";
        /// <summary>
        /// "ProductUpdateTaxRate"
        /// </summary>
        public const string ProductUpdateTaxRate                = "ProductUpdateTaxRate";

        /// <summary>
        /// "ProductUpdatePrice"
        /// </summary>
        public const string ProductUpdatePrice                  = "ProductUpdatePrice";
        /// <summary>
        /// "ProductUpdatePrice1"
        /// </summary>
        public const string ProductUpdatePrice1                 = "ProductUpdatePrice1";
        /// <summary>
        /// "ProductUpdatePrice2"
        /// </summary>
        public const string ProductUpdatePrice2                 = "ProductUpdatePrice2";
        /// <summary>
        /// "ProductUpdatePrice3"
        /// </summary>
        public const string ProductUpdatePrice3                 = "ProductUpdatePrice3";
        /// <summary>
        /// "ProductUpdatePrice4"
        /// </summary>
        public const string ProductUpdatePrice4                 = "ProductUpdatePrice4";

        /// <summary>
        /// "ProductUpdateAllPrices"
        /// </summary>
        public const string ProductUpdateAllPrices              = "ProductUpdateAllPrices";

        /// <summary>
        /// "ProductUpdateCategories"
        /// </summary>
        public const string ProductUpdateCategories             = "ProductUpdateCategories";
        /// <summary>
        /// "ProductUpdateItemInStock"
        /// </summary>
        public const string ProductUpdateItemInStock            = "ProductUpdateItemInStock";
        /// <summary>
        /// "ProductUpdateAvailability"
        /// </summary>
        public const string ProductUpdateAvailability           = "ProductUpdateAvailability";
        /// <summary>
        /// "ProductUpdateShipPrice"
        /// </summary>
        public const string ProductUpdateShipPrice              = "ProductUpdateShipPrice";
        /// <summary>
        /// "ProductUpdateLanguage"
        /// </summary>
        public const string ProductUpdateLanguage               = "ProductUpdateLanguage";
        /// <summary>
        /// "ProductUpdateItemCode"
        /// </summary>
        public const string ProductUpdateItemCode               = "ProductUpdateItemCode";

        /// <summary>
        /// "ProductUpdateEcoTaxTI"
        /// </summary>
        public const string ProductUpdateEcoTaxTI               = "ProductUpdateEcoTaxTI";

        /// <summary>
        /// "ProductUpdateDiscountGridCode"
        /// </summary>
        public const string ProductUpdateDiscountGridCode       = "ProductUpdateDiscountGridCode";

        /// <summary>
        /// "ProductUpdateEANCode"
        /// </summary>
        public const string ProductUpdateEANCode                = "ProductUpdateEANCode";
        /// <summary>
        /// "ProductUpdateItemCondition"
        /// </summary>
        public const string ProductUpdateItemCondition          = "ProductUpdateItemCondition";
        /// <summary>
        /// "ProductUpdateGuarantee"
        /// </summary>
        public const string ProductUpdateGuarantee              = "ProductUpdateGuarantee";
        /// <summary>
        /// "ProductUpdateUnitsForSale"
        /// </summary>
        public const string ProductUpdateUnitsForSale           = "ProductUpdateUnitsForSale";
        /// <summary>
        /// "ProductUpdateCost"
        /// </summary>
        public const string ProductUpdateCost                   = "ProductUpdateCost";
        /// <summary>
        /// "ProductUpdateItemQtyList"
        /// </summary>
        public const string ProductUpdateItemQtyList            = "ProductUpdateItemQtyList";
        

        /// <summary>
        /// "ProductAttributesUpdate"
        /// </summary>
        public const string ProductAttributesUpdate = "ProductAttributesUpdate";

        /// <summary>
        /// "ProductAddCrossSellItem"
        /// </summary>
        public const string ProductAddCrossSellItem = "ProductAddCrossSellItem";
        /// <summary>
        /// "ProductAddUpSellItem"
        /// </summary>
        public const string ProductAddUpSellItem = "ProductAddUpSellItem";




        /// <summary>
        /// "ProductDeleteCrossSellItem"
        /// </summary>
        public const string ProductDeleteCrossSellItem = "ProductDeleteCrossSellItem";

        /// <summary>
        /// "ProductDeleteUpSellItem"
        /// </summary>
        public const string ProductDeleteUpSellItem = "ProductDeleteUpSellItem";
        
        /// <summary>
        /// "ProductDeleteAllCrossSellItems"
        /// </summary>
        public const string ProductDeleteAllCrossSellItems = "ProductDeleteAllCrossSellItems";
        /// <summary>
        /// "ProductDeleteAllUpSellItems"
        /// </summary>
        public const string ProductDeleteAllUpSellItems = "ProductDeleteAllUpSellItems";

        /// <summary>
        /// "ProductGetBundledItems"
        /// </summary>
        public const string ProductGetBundledItems = "ProductGetBundledItems";
        /// <summary>
        /// "ProductUpdateBundledItems"
        /// </summary>
        public const string ProductUpdateBundledItems = "ProductUpdateBundledItems";

        /// <summary>
        /// "ProductUpdatePackaging"
        /// </summary>
        public const string ProductUpdatePackaging = "ProductUpdatePackaging";

        /// <summary>
        /// "ProductDeletePackaging"
        /// </summary>
        public const string ProductDeletePackaging = "ProductDeletePackaging";
 
    }
    #endregion

    #region ProductWebBlockServices

    /// <summary>
    /// Pairs by name with IdentifierServices.ProductWebBlockServices.ProductWebBlockUpdate (33021).
    /// </summary>
    public static class ProductWebBlockServices {

        /// <summary>
        /// "ProductWebBlockUpdate"
        /// </summary>
        public const string ProductWebBlockUpdate = "ProductWebBlockUpdate";
    }
    #endregion

    #region ProgressStateLog
    /// <summary>
    /// Pairs by name with IdentifierServices.ProgressStateLogServices.GetOrderProgressStateLogs
    /// (62310).
    /// </summary>
    public static class ProgressStateLogServices {

        /// <summary>
        /// "GetOrderProgressStateLogs"
        /// </summary>
        public const string GetOrderProgressStateLogs = "GetOrderProgressStateLogs";
    }
    #endregion

    #region ProgressState Service
    /// <summary>
    /// Both names match IdentifierServices.ProgressStateServices, where they are 55010 and 55020.
    /// </summary>
    public static class ProgressStateServices {

        /// <summary>
        /// "ProgressStateGet"
        /// </summary>
        public const string ProgressStateGet = "ProgressStateGet";

        /// <summary>
        /// "ProgressStateGetList"
        /// </summary>
        public const string ProgressStateGetList = "ProgressStateGetList";
    }
    #endregion

    #region Quotation Services

    /// <summary>
    /// All seven names also appear in IdentifierServices.QuotationServices, with codes from 61002
    /// to 61060. Delete is at offset 2 and the reads are at multiples of ten.
    /// </summary>
    public static class QuotationServices {

        /// <summary>
        /// "QuotationGet"
        /// </summary>
        public const string QuotationGet = "QuotationGet";

        /// <summary>
        /// "QuotationDelete"
        /// </summary>
        public const string QuotationDelete = "QuotationDelete";

        /// <summary>
        /// "QuotationGetDetails"
        /// </summary>
        public const string QuotationGetDetails = "QuotationGetDetails";

        /// <summary>
        /// "QuotationGetMoreDetails"
        /// </summary>
        public const string QuotationGetMoreDetails = "QuotationGetMoreDetails";

        /// <summary>
        /// "QuotationGetList"
        /// </summary>
        public const string QuotationGetList = "QuotationGetList";

        /// <summary>
        /// "QuotationGetSummaryList"
        /// </summary>
        public const string QuotationGetSummaryList = "QuotationGetSummaryList";

        /// <summary>
        /// "QuotationCount"
        /// </summary>
        public const string QuotationCount = "QuotationCount";
    }
    #endregion
}
