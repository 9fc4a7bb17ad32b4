// The resource strings of this namespace (the generated resource class is missing): the
// strings are in SR.resx, written in plain form from the names the code reads.
using System.Globalization;
using System.Resources;

namespace Ox.CommonApplicationServices.Ressources
{
    internal static class SR
    {
        private static ResourceManager resourceManager;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceManager == null)
                    resourceManager = new ResourceManager("Ox.CommonApplicationServices.Ressources.SR", typeof(SR).Assembly);
                return resourceManager;
            }
        }

        internal static CultureInfo Culture { get; set; }

        internal static string AddressLabelMandatory
        {
            get { return ResourceManager.GetString("AddressLabelMandatory", Culture); }
        }

        internal static string AddressLabelTooLong
        {
            get { return ResourceManager.GetString("AddressLabelTooLong", Culture); }
        }

        internal static string AddressMandatory
        {
            get { return ResourceManager.GetString("AddressMandatory", Culture); }
        }

        internal static string AttachmentFileMustBeCompleted
        {
            get { return ResourceManager.GetString("AttachmentFileMustBeCompleted", Culture); }
        }

        internal static string AttributeCodeTooLong
        {
            get { return ResourceManager.GetString("AttributeCodeTooLong", Culture); }
        }

        internal static string AttributeDisplayedTextTooLong
        {
            get { return ResourceManager.GetString("AttributeDisplayedTextTooLong", Culture); }
        }

        internal static string AttributeMaxIsReached
        {
            get { return ResourceManager.GetString("AttributeMaxIsReached", Culture); }
        }

        internal static string AttributeNameTooLong
        {
            get { return ResourceManager.GetString("AttributeNameTooLong", Culture); }
        }

        internal static string AttributeTextTooLong
        {
            get { return ResourceManager.GetString("AttributeTextTooLong", Culture); }
        }

        internal static string BigImgFileNameTooLong
        {
            get { return ResourceManager.GetString("BigImgFileNameTooLong", Culture); }
        }

        internal static string BirthDateMinMax
        {
            get { return ResourceManager.GetString("BirthDateMinMax", Culture); }
        }

        internal static string BrandNameTooLong
        {
            get { return ResourceManager.GetString("BrandNameTooLong", Culture); }
        }

        internal static string BundleItemInvalidFormat
        {
            get { return ResourceManager.GetString("BundleItemInvalidFormat", Culture); }
        }

        internal static string BundledItemIdentifier
        {
            get { return ResourceManager.GetString("BundledItemIdentifier", Culture); }
        }

        internal static string BundledItemQty
        {
            get { return ResourceManager.GetString("BundledItemQty", Culture); }
        }

        internal static string BundledItemSameID
        {
            get { return ResourceManager.GetString("BundledItemSameID", Culture); }
        }

        internal static string CampaignNameTooLong
        {
            get { return ResourceManager.GetString("CampaignNameTooLong", Culture); }
        }

        internal static string CanonicalURLCustomizedContentTooLong
        {
            get { return ResourceManager.GetString("CanonicalURLCustomizedContentTooLong", Culture); }
        }

        internal static string CategoryDescriptionTooLong
        {
            get { return ResourceManager.GetString("CategoryDescriptionTooLong", Culture); }
        }

        internal static string CategoryHeaderTooLong
        {
            get { return ResourceManager.GetString("CategoryHeaderTooLong", Culture); }
        }

        internal static string CategoryMetaDescriptionTooLong
        {
            get { return ResourceManager.GetString("CategoryMetaDescriptionTooLong", Culture); }
        }

        internal static string CategoryMetaKeyWordsTooLong
        {
            get { return ResourceManager.GetString("CategoryMetaKeyWordsTooLong", Culture); }
        }

        internal static string CategoryMetaTitleTooLong
        {
            get { return ResourceManager.GetString("CategoryMetaTitleTooLong", Culture); }
        }

        internal static string CategoryNameTooLong
        {
            get { return ResourceManager.GetString("CategoryNameTooLong", Culture); }
        }

        internal static string CategorySubLevelMax
        {
            get { return ResourceManager.GetString("CategorySubLevelMax", Culture); }
        }

        internal static string CharacteristicNameTooLong
        {
            get { return ResourceManager.GetString("CharacteristicNameTooLong", Culture); }
        }

        internal static string CharacteristicSysNameTooLong
        {
            get { return ResourceManager.GetString("CharacteristicSysNameTooLong", Culture); }
        }

        internal static string CharacteristicsMax
        {
            get { return ResourceManager.GetString("CharacteristicsMax", Culture); }
        }

        internal static string CharacteristicsNameUndefined
        {
            get { return ResourceManager.GetString("CharacteristicsNameUndefined", Culture); }
        }

        internal static string CharacteristicsNotDefined
        {
            get { return ResourceManager.GetString("CharacteristicsNotDefined", Culture); }
        }

        internal static string CharacteristicsValueCodeTooLong
        {
            get { return ResourceManager.GetString("CharacteristicsValueCodeTooLong", Culture); }
        }

        internal static string CharacteristicsValueMax
        {
            get { return ResourceManager.GetString("CharacteristicsValueMax", Culture); }
        }

        internal static string CharacteristicsValueTooLong
        {
            get { return ResourceManager.GetString("CharacteristicsValueTooLong", Culture); }
        }

        internal static string CityMandatory
        {
            get { return ResourceManager.GetString("CityMandatory", Culture); }
        }

        internal static string CompanyTooLong
        {
            get { return ResourceManager.GetString("CompanyTooLong", Culture); }
        }

        internal static string ContactTitleTooLong
        {
            get { return ResourceManager.GetString("ContactTitleTooLong", Culture); }
        }

        internal static string CostInvalid
        {
            get { return ResourceManager.GetString("CostInvalid", Culture); }
        }

        internal static string CountryISOCodeMandatory
        {
            get { return ResourceManager.GetString("CountryISOCodeMandatory", Culture); }
        }

        internal static string CountryISOCodeTooLong
        {
            get { return ResourceManager.GetString("CountryISOCodeTooLong", Culture); }
        }

        internal static string CreatingInvoice
        {
            get { return ResourceManager.GetString("CreatingInvoice", Culture); }
        }

        internal static string CurrencyISOCodeMandatory
        {
            get { return ResourceManager.GetString("CurrencyISOCodeMandatory", Culture); }
        }

        internal static string CustomFieldBlockTooLong
        {
            get { return ResourceManager.GetString("CustomFieldBlockTooLong", Culture); }
        }

        internal static string CustomFieldDateInvalidData
        {
            get { return ResourceManager.GetString("CustomFieldDateInvalidData", Culture); }
        }

        internal static string CustomFieldTextTooLong
        {
            get { return ResourceManager.GetString("CustomFieldTextTooLong", Culture); }
        }

        internal static string CustomerFamilyTooLong
        {
            get { return ResourceManager.GetString("CustomerFamilyTooLong", Culture); }
        }

        internal static string DataHelper_UnableCreateDirectory
        {
            get { return ResourceManager.GetString("DataHelper_UnableCreateDirectory", Culture); }
        }

        internal static string DataPlugMustBeInstalled
        {
            get { return ResourceManager.GetString("DataPlugMustBeInstalled", Culture); }
        }

        internal static string DatesIntervalExceeds
        {
            get { return ResourceManager.GetString("DatesIntervalExceeds", Culture); }
        }

        internal static string DescriptionTooLong
        {
            get { return ResourceManager.GetString("DescriptionTooLong", Culture); }
        }

        internal static string DimensionHeightInvalid
        {
            get { return ResourceManager.GetString("DimensionHeightInvalid", Culture); }
        }

        internal static string DimensionLengthtInvalid
        {
            get { return ResourceManager.GetString("DimensionLengthtInvalid", Culture); }
        }

        internal static string DimensionWidthInvalid
        {
            get { return ResourceManager.GetString("DimensionWidthInvalid", Culture); }
        }

        internal static string DiscountCouponTooLong
        {
            get { return ResourceManager.GetString("DiscountCouponTooLong", Culture); }
        }

        internal static string DiscountLowerStepNotNegativeValue
        {
            get { return ResourceManager.GetString("DiscountLowerStepNotNegativeValue", Culture); }
        }

        internal static string DiscountNewPriceNotNegativeValue
        {
            get { return ResourceManager.GetString("DiscountNewPriceNotNegativeValue", Culture); }
        }

        internal static string DiscountNewPriceNotValid
        {
            get { return ResourceManager.GetString("DiscountNewPriceNotValid", Culture); }
        }

        internal static string DiscountPercentageNotValid
        {
            get { return ResourceManager.GetString("DiscountPercentageNotValid", Culture); }
        }

        internal static string DiscountRateValueInvalid
        {
            get { return ResourceManager.GetString("DiscountRateValueInvalid", Culture); }
        }

        internal static string DiscountRuleNameMandatory
        {
            get { return ResourceManager.GetString("DiscountRuleNameMandatory", Culture); }
        }

        internal static string DiscountRuleNameTooLong
        {
            get { return ResourceManager.GetString("DiscountRuleNameTooLong", Culture); }
        }

        internal static string DisplayedTextNotFilled
        {
            get { return ResourceManager.GetString("DisplayedTextNotFilled", Culture); }
        }

        internal static string EANCodeTooLong
        {
            get { return ResourceManager.GetString("EANCodeTooLong", Culture); }
        }

        internal static string EmailMandatory
        {
            get { return ResourceManager.GetString("EmailMandatory", Culture); }
        }

        internal static string EndDateMinimum
        {
            get { return ResourceManager.GetString("EndDateMinimum", Culture); }
        }

        internal static string EndInvoiceDateIsNull
        {
            get { return ResourceManager.GetString("EndInvoiceDateIsNull", Culture); }
        }

        internal static string EndLogisticDateIsNull
        {
            get { return ResourceManager.GetString("EndLogisticDateIsNull", Culture); }
        }

        internal static string EndLogisticDateMinimum
        {
            get { return ResourceManager.GetString("EndLogisticDateMinimum", Culture); }
        }

        internal static string EndOrderDateIsNull
        {
            get { return ResourceManager.GetString("EndOrderDateIsNull", Culture); }
        }

        internal static string EndPaymentStatusDateIsNull
        {
            get { return ResourceManager.GetString("EndPaymentStatusDateIsNull", Culture); }
        }

        internal static string EndPaymentStatusDateMinimum
        {
            get { return ResourceManager.GetString("EndPaymentStatusDateMinimum", Culture); }
        }

        internal static string FileSizeExceedsMax
        {
            get { return ResourceManager.GetString("FileSizeExceedsMax", Culture); }
        }

        internal static string FileTypeNnotAuthorized
        {
            get { return ResourceManager.GetString("FileTypeNnotAuthorized", Culture); }
        }

        internal static string FirstNameTooLong
        {
            get { return ResourceManager.GetString("FirstNameTooLong", Culture); }
        }

        internal static string FiscalCodeTooLong
        {
            get { return ResourceManager.GetString("FiscalCodeTooLong", Culture); }
        }

        internal static string GlobalDiscountRateValueInvalid
        {
            get { return ResourceManager.GetString("GlobalDiscountRateValueInvalid", Culture); }
        }

        internal static string ImageGalleryEntity_ExtensionDisjointed
        {
            get { return ResourceManager.GetString("ImageGalleryEntity_ExtensionDisjointed", Culture); }
        }

        internal static string ImageGalleryEntity_PropertyReadonly
        {
            get { return ResourceManager.GetString("ImageGalleryEntity_PropertyReadonly", Culture); }
        }

        internal static string ImageGalleryFileNameEmpty
        {
            get { return ResourceManager.GetString("ImageGalleryFileNameEmpty", Culture); }
        }

        internal static string ImageGalleryFileNameTooLong
        {
            get { return ResourceManager.GetString("ImageGalleryFileNameTooLong", Culture); }
        }

        internal static string ImageGalleryFileNotImage
        {
            get { return ResourceManager.GetString("ImageGalleryFileNotImage", Culture); }
        }

        internal static string ImageGalleryInvalidFileName
        {
            get { return ResourceManager.GetString("ImageGalleryInvalidFileName", Culture); }
        }

        internal static string ImageGalleryInvalidPathFile
        {
            get { return ResourceManager.GetString("ImageGalleryInvalidPathFile", Culture); }
        }

        internal static string ImageGalleryMediaTypeNotSupported
        {
            get { return ResourceManager.GetString("ImageGalleryMediaTypeNotSupported", Culture); }
        }

        internal static string ImageGalleryNameTooLong
        {
            get { return ResourceManager.GetString("ImageGalleryNameTooLong", Culture); }
        }

        internal static string ImageGalleryPathFileTooLong
        {
            get { return ResourceManager.GetString("ImageGalleryPathFileTooLong", Culture); }
        }

        internal static string ImageGalleryUnauthorizedFileType
        {
            get { return ResourceManager.GetString("ImageGalleryUnauthorizedFileType", Culture); }
        }

        internal static string ImageGalleryUndefinedImageType
        {
            get { return ResourceManager.GetString("ImageGalleryUndefinedImageType", Culture); }
        }

        internal static string ImgFileNameTooLong
        {
            get { return ResourceManager.GetString("ImgFileNameTooLong", Culture); }
        }

        internal static string InShippingAddress
        {
            get { return ResourceManager.GetString("InShippingAddress", Culture); }
        }

        internal static string IncorrectItemCondition
        {
            get { return ResourceManager.GetString("IncorrectItemCondition", Culture); }
        }

        internal static string IncorrectProductType
        {
            get { return ResourceManager.GetString("IncorrectProductType", Culture); }
        }

        internal static string InvalidDiscountRuleComputeMode
        {
            get { return ResourceManager.GetString("InvalidDiscountRuleComputeMode", Culture); }
        }

        internal static string InvalidEcoTax
        {
            get { return ResourceManager.GetString("InvalidEcoTax", Culture); }
        }

        internal static string InvalidEmail
        {
            get { return ResourceManager.GetString("InvalidEmail", Culture); }
        }

        internal static string InvalidImgHeight
        {
            get { return ResourceManager.GetString("InvalidImgHeight", Culture); }
        }

        internal static string InvalidImgWidth
        {
            get { return ResourceManager.GetString("InvalidImgWidth", Culture); }
        }

        internal static string InvalidItemCode
        {
            get { return ResourceManager.GetString("InvalidItemCode", Culture); }
        }

        internal static string InvalidOrderStatus
        {
            get { return ResourceManager.GetString("InvalidOrderStatus", Culture); }
        }

        internal static string InvalidPaymentStatusID
        {
            get { return ResourceManager.GetString("InvalidPaymentStatusID", Culture); }
        }

        internal static string InvalidPriceIndex
        {
            get { return ResourceManager.GetString("InvalidPriceIndex", Culture); }
        }

        internal static string InvalidRelatedItemCode
        {
            get { return ResourceManager.GetString("InvalidRelatedItemCode", Culture); }
        }

        internal static string InvalidRewardPoints
        {
            get { return ResourceManager.GetString("InvalidRewardPoints", Culture); }
        }

        internal static string InvalidThumbChangeMode
        {
            get { return ResourceManager.GetString("InvalidThumbChangeMode", Culture); }
        }

        internal static string InvalidThumbnailWidth
        {
            get { return ResourceManager.GetString("InvalidThumbnailWidth", Culture); }
        }

        internal static string InvalidURL
        {
            get { return ResourceManager.GetString("InvalidURL", Culture); }
        }

        internal static string InvalidUnitPrice
        {
            get { return ResourceManager.GetString("InvalidUnitPrice", Culture); }
        }

        internal static string InvalidZoomHeight
        {
            get { return ResourceManager.GetString("InvalidZoomHeight", Culture); }
        }

        internal static string InvalidZoomPosition
        {
            get { return ResourceManager.GetString("InvalidZoomPosition", Culture); }
        }

        internal static string InvalidZoomWidth
        {
            get { return ResourceManager.GetString("InvalidZoomWidth", Culture); }
        }

        internal static string InvoiceDateMinMax
        {
            get { return ResourceManager.GetString("InvoiceDateMinMax", Culture); }
        }

        internal static string InvoiceFileMustBeCompleted
        {
            get { return ResourceManager.GetString("InvoiceFileMustBeCompleted", Culture); }
        }

        internal static string ItemCodeAndItemNameMandatory
        {
            get { return ResourceManager.GetString("ItemCodeAndItemNameMandatory", Culture); }
        }

        internal static string ItemCodeTooLong
        {
            get { return ResourceManager.GetString("ItemCodeTooLong", Culture); }
        }

        internal static string ItemInvalidQuantity
        {
            get { return ResourceManager.GetString("ItemInvalidQuantity", Culture); }
        }

        internal static string ItemNameTooLong
        {
            get { return ResourceManager.GetString("ItemNameTooLong", Culture); }
        }

        internal static string ItemProductCodeTooLong
        {
            get { return ResourceManager.GetString("ItemProductCodeTooLong", Culture); }
        }

        internal static string ItemProductLinkCodeTooLong
        {
            get { return ResourceManager.GetString("ItemProductLinkCodeTooLong", Culture); }
        }

        internal static string ItemProductParentCodeTooLong
        {
            get { return ResourceManager.GetString("ItemProductParentCodeTooLong", Culture); }
        }

        internal static string ItemQtyToUpdateExceeded
        {
            get { return ResourceManager.GetString("ItemQtyToUpdateExceeded", Culture); }
        }

        internal static string LanguageTooLong
        {
            get { return ResourceManager.GetString("LanguageTooLong", Culture); }
        }

        internal static string LastNameTooLong
        {
            get { return ResourceManager.GetString("LastNameTooLong", Culture); }
        }

        internal static string LineAddressTooLong
        {
            get { return ResourceManager.GetString("LineAddressTooLong", Culture); }
        }

        internal static string LogisticsServiceProviderInstructionsTooLong
        {
            get { return ResourceManager.GetString("LogisticsServiceProviderInstructionsTooLong", Culture); }
        }

        internal static string LongDescriptionTooLong
        {
            get { return ResourceManager.GetString("LongDescriptionTooLong", Culture); }
        }

        internal static string MPNTooLong
        {
            get { return ResourceManager.GetString("MPNTooLong", Culture); }
        }

        internal static string OptionTypeNameTooLong
        {
            get { return ResourceManager.GetString("OptionTypeNameTooLong", Culture); }
        }

        internal static string OptionTypeSystemNameTooLong
        {
            get { return ResourceManager.GetString("OptionTypeSystemNameTooLong", Culture); }
        }

        internal static string OptionValueCodeTooLong
        {
            get { return ResourceManager.GetString("OptionValueCodeTooLong", Culture); }
        }

        internal static string OptionValueNameTooLong
        {
            get { return ResourceManager.GetString("OptionValueNameTooLong", Culture); }
        }

        internal static string OrderContactAddressCityMandatory
        {
            get { return ResourceManager.GetString("OrderContactAddressCityMandatory", Culture); }
        }

        internal static string OrderContactAddressCountryISOCodeMandatory
        {
            get { return ResourceManager.GetString("OrderContactAddressCountryISOCodeMandatory", Culture); }
        }

        internal static string OrderContactAddressMandatory
        {
            get { return ResourceManager.GetString("OrderContactAddressMandatory", Culture); }
        }

        internal static string OrderContactAddressStreetMandatory
        {
            get { return ResourceManager.GetString("OrderContactAddressStreetMandatory", Culture); }
        }

        internal static string OrderContactAddressZipCodeMandatory
        {
            get { return ResourceManager.GetString("OrderContactAddressZipCodeMandatory", Culture); }
        }

        internal static string OrderContactFirstNameMandatory
        {
            get { return ResourceManager.GetString("OrderContactFirstNameMandatory", Culture); }
        }

        internal static string OrderContactLastNameMandatory
        {
            get { return ResourceManager.GetString("OrderContactLastNameMandatory", Culture); }
        }

        internal static string OrderContactMandatory
        {
            get { return ResourceManager.GetString("OrderContactMandatory", Culture); }
        }

        internal static string OrderContactPhoneMandatory
        {
            get { return ResourceManager.GetString("OrderContactPhoneMandatory", Culture); }
        }

        internal static string OrderContactTitleMandatory
        {
            get { return ResourceManager.GetString("OrderContactTitleMandatory", Culture); }
        }

        internal static string OrderItemMandatory
        {
            get { return ResourceManager.GetString("OrderItemMandatory", Culture); }
        }

        internal static string OrderItemsLimit
        {
            get { return ResourceManager.GetString("OrderItemsLimit", Culture); }
        }

        internal static string OrderStatusCodeInvalid
        {
            get { return ResourceManager.GetString("OrderStatusCodeInvalid", Culture); }
        }

        internal static string PaymentMethodNameTooLong
        {
            get { return ResourceManager.GetString("PaymentMethodNameTooLong", Culture); }
        }

        internal static string PhoneTooLong
        {
            get { return ResourceManager.GetString("PhoneTooLong", Culture); }
        }

        internal static string PriceInvalid
        {
            get { return ResourceManager.GetString("PriceInvalid", Culture); }
        }

        internal static string ProductBrandTooLong
        {
            get { return ResourceManager.GetString("ProductBrandTooLong", Culture); }
        }

        internal static string ProductDaysToShipInvalid
        {
            get { return ResourceManager.GetString("ProductDaysToShipInvalid", Culture); }
        }

        internal static string ProductDiscountGridCodeTooLong
        {
            get { return ResourceManager.GetString("ProductDiscountGridCodeTooLong", Culture); }
        }

        internal static string ProductFamilyTooLong
        {
            get { return ResourceManager.GetString("ProductFamilyTooLong", Culture); }
        }

        internal static string ProductIDNotDefined
        {
            get { return ResourceManager.GetString("ProductIDNotDefined", Culture); }
        }

        internal static string ProductMetaDescriptionTooLong
        {
            get { return ResourceManager.GetString("ProductMetaDescriptionTooLong", Culture); }
        }

        internal static string ProductMetaKeywordsTooLong
        {
            get { return ResourceManager.GetString("ProductMetaKeywordsTooLong", Culture); }
        }

        internal static string ProductMetaTitleTooLong
        {
            get { return ResourceManager.GetString("ProductMetaTitleTooLong", Culture); }
        }

        internal static string ProductNameTooLong
        {
            get { return ResourceManager.GetString("ProductNameTooLong", Culture); }
        }

        internal static string ProductOptionLayoutTypeNotValid
        {
            get { return ResourceManager.GetString("ProductOptionLayoutTypeNotValid", Culture); }
        }

        internal static string ProductPackagingItemQty
        {
            get { return ResourceManager.GetString("ProductPackagingItemQty", Culture); }
        }

        internal static string ProductQtyInStockInvalid
        {
            get { return ResourceManager.GetString("ProductQtyInStockInvalid", Culture); }
        }

        internal static string ProgressOrderIdNull
        {
            get { return ResourceManager.GetString("ProgressOrderIdNull", Culture); }
        }

        internal static string ProgressStateCommentTooLong
        {
            get { return ResourceManager.GetString("ProgressStateCommentTooLong", Culture); }
        }

        internal static string ProgressStateId
        {
            get { return ResourceManager.GetString("ProgressStateId", Culture); }
        }

        internal static string ProgressStateMnemonicNameTooLong
        {
            get { return ResourceManager.GetString("ProgressStateMnemonicNameTooLong", Culture); }
        }

        internal static string RelatedToMail
        {
            get { return ResourceManager.GetString("RelatedToMail", Culture); }
        }

        internal static string RemoteURLTooLong
        {
            get { return ResourceManager.GetString("RemoteURLTooLong", Culture); }
        }

        internal static string SQLCERequired
        {
            get { return ResourceManager.GetString("SQLCERequired", Culture); }
        }

        internal static string SQLCEUrl
        {
            get { return ResourceManager.GetString("SQLCEUrl", Culture); }
        }

        internal static string SalesRepCodeMandatory
        {
            get { return ResourceManager.GetString("SalesRepCodeMandatory", Culture); }
        }

        internal static string SalesRepEmailMandatory
        {
            get { return ResourceManager.GetString("SalesRepEmailMandatory", Culture); }
        }

        internal static string SalesRepEmailTooLong
        {
            get { return ResourceManager.GetString("SalesRepEmailTooLong", Culture); }
        }

        internal static string SalesRepFirstNameMandatory
        {
            get { return ResourceManager.GetString("SalesRepFirstNameMandatory", Culture); }
        }

        internal static string SalesRepFirstNameTooLong
        {
            get { return ResourceManager.GetString("SalesRepFirstNameTooLong", Culture); }
        }

        internal static string SalesRepLastNameMandatory
        {
            get { return ResourceManager.GetString("SalesRepLastNameMandatory", Culture); }
        }

        internal static string SalesRepLastNameTooLong
        {
            get { return ResourceManager.GetString("SalesRepLastNameTooLong", Culture); }
        }

        internal static string SalesRepPasswordLength
        {
            get { return ResourceManager.GetString("SalesRepPasswordLength", Culture); }
        }

        internal static string SalesRepSalesRepCodeTooLong
        {
            get { return ResourceManager.GetString("SalesRepSalesRepCodeTooLong", Culture); }
        }

        internal static string ShipPriceInvalid
        {
            get { return ResourceManager.GetString("ShipPriceInvalid", Culture); }
        }

        internal static string ShippingAddressIDMandatory
        {
            get { return ResourceManager.GetString("ShippingAddressIDMandatory", Culture); }
        }

        internal static string ShippingInfoTooLong
        {
            get { return ResourceManager.GetString("ShippingInfoTooLong", Culture); }
        }

        internal static string ShippingMethodNameTooLong
        {
            get { return ResourceManager.GetString("ShippingMethodNameTooLong", Culture); }
        }

        internal static string ShippingPriceInvalid
        {
            get { return ResourceManager.GetString("ShippingPriceInvalid", Culture); }
        }

        internal static string ShippingTypeNameTooLong
        {
            get { return ResourceManager.GetString("ShippingTypeNameTooLong", Culture); }
        }

        internal static string SmallImgFileNameTooLong
        {
            get { return ResourceManager.GetString("SmallImgFileNameTooLong", Culture); }
        }

        internal static string SourceOrderIdTooLong
        {
            get { return ResourceManager.GetString("SourceOrderIdTooLong", Culture); }
        }

        internal static string SpecialInstructionsInfoTooLong
        {
            get { return ResourceManager.GetString("SpecialInstructionsInfoTooLong", Culture); }
        }

        internal static string StartDateGreaterThanEndDate
        {
            get { return ResourceManager.GetString("StartDateGreaterThanEndDate", Culture); }
        }

        internal static string StartDateMinimum
        {
            get { return ResourceManager.GetString("StartDateMinimum", Culture); }
        }

        internal static string StartInvoiceDateDateIsNull
        {
            get { return ResourceManager.GetString("StartInvoiceDateDateIsNull", Culture); }
        }

        internal static string StartInvoiceDateGreaterThanEndInvoiceDate
        {
            get { return ResourceManager.GetString("StartInvoiceDateGreaterThanEndInvoiceDate", Culture); }
        }

        internal static string StartLogisticDateGreaterThanEndLogisticDate
        {
            get { return ResourceManager.GetString("StartLogisticDateGreaterThanEndLogisticDate", Culture); }
        }

        internal static string StartLogisticDateIsNull
        {
            get { return ResourceManager.GetString("StartLogisticDateIsNull", Culture); }
        }

        internal static string StartLogisticDateMinimum
        {
            get { return ResourceManager.GetString("StartLogisticDateMinimum", Culture); }
        }

        internal static string StartOrderDateIsNull
        {
            get { return ResourceManager.GetString("StartOrderDateIsNull", Culture); }
        }

        internal static string StartPaymentStatusDateGreaterThanEndPaymentStatusDate
        {
            get { return ResourceManager.GetString("StartPaymentStatusDateGreaterThanEndPaymentStatusDate", Culture); }
        }

        internal static string StartPaymentStatusDateIsNull
        {
            get { return ResourceManager.GetString("StartPaymentStatusDateIsNull", Culture); }
        }

        internal static string StartPaymentStatusDateMinimum
        {
            get { return ResourceManager.GetString("StartPaymentStatusDateMinimum", Culture); }
        }

        internal static string StateTooLong
        {
            get { return ResourceManager.GetString("StateTooLong", Culture); }
        }

        internal static string StrikethroughPriceInvalid
        {
            get { return ResourceManager.GetString("StrikethroughPriceInvalid", Culture); }
        }

        internal static string TaxRateInvalid
        {
            get { return ResourceManager.GetString("TaxRateInvalid", Culture); }
        }

        internal static string ThumbnailImgFileNameTooLong
        {
            get { return ResourceManager.GetString("ThumbnailImgFileNameTooLong", Culture); }
        }

        internal static string TrackingNumberTooLong
        {
            get { return ResourceManager.GetString("TrackingNumberTooLong", Culture); }
        }

        internal static string TrackingUrlTooLong
        {
            get { return ResourceManager.GetString("TrackingUrlTooLong", Culture); }
        }

        internal static string TransportNameTooLong
        {
            get { return ResourceManager.GetString("TransportNameTooLong", Culture); }
        }

        internal static string UnitPriceVATExcludedMandatory
        {
            get { return ResourceManager.GetString("UnitPriceVATExcludedMandatory", Culture); }
        }

        internal static string UnitPriceVATIncludedMandatory
        {
            get { return ResourceManager.GetString("UnitPriceVATIncludedMandatory", Culture); }
        }

        internal static string UnitsForSaleInvalid
        {
            get { return ResourceManager.GetString("UnitsForSaleInvalid", Culture); }
        }

        internal static string UpdateItemsEntityError
        {
            get { return ResourceManager.GetString("UpdateItemsEntityError", Culture); }
        }

        internal static string UrlExternalLinkTooLong
        {
            get { return ResourceManager.GetString("UrlExternalLinkTooLong", Culture); }
        }

        internal static string UserBillingAddressL1TooLong
        {
            get { return ResourceManager.GetString("UserBillingAddressL1TooLong", Culture); }
        }

        internal static string UserBillingAddressL2TooLong
        {
            get { return ResourceManager.GetString("UserBillingAddressL2TooLong", Culture); }
        }

        internal static string UserBillingAddressL3TooLong
        {
            get { return ResourceManager.GetString("UserBillingAddressL3TooLong", Culture); }
        }

        internal static string UserBillingAddressL4TooLong
        {
            get { return ResourceManager.GetString("UserBillingAddressL4TooLong", Culture); }
        }

        internal static string UserBillingAddressTooLong
        {
            get { return ResourceManager.GetString("UserBillingAddressTooLong", Culture); }
        }

        internal static string UserBillingCellPhoneTooLong
        {
            get { return ResourceManager.GetString("UserBillingCellPhoneTooLong", Culture); }
        }

        internal static string UserBillingCityTooLong
        {
            get { return ResourceManager.GetString("UserBillingCityTooLong", Culture); }
        }

        internal static string UserBillingCountryISOCodeTooLong
        {
            get { return ResourceManager.GetString("UserBillingCountryISOCodeTooLong", Culture); }
        }

        internal static string UserBillingFaxTooLong
        {
            get { return ResourceManager.GetString("UserBillingFaxTooLong", Culture); }
        }

        internal static string UserBillingPhoneTooLong
        {
            get { return ResourceManager.GetString("UserBillingPhoneTooLong", Culture); }
        }

        internal static string UserBillingStateTooLong
        {
            get { return ResourceManager.GetString("UserBillingStateTooLong", Culture); }
        }

        internal static string UserBillingZipCodeTooLong
        {
            get { return ResourceManager.GetString("UserBillingZipCodeTooLong", Culture); }
        }

        internal static string UserCommentsLong
        {
            get { return ResourceManager.GetString("UserCommentsLong", Culture); }
        }

        internal static string UserCompanyTooLong
        {
            get { return ResourceManager.GetString("UserCompanyTooLong", Culture); }
        }

        internal static string UserDiscountGridCodeTooLong
        {
            get { return ResourceManager.GetString("UserDiscountGridCodeTooLong", Culture); }
        }

        internal static string UserDiscountInvalid
        {
            get { return ResourceManager.GetString("UserDiscountInvalid", Culture); }
        }

        internal static string UserEmailIsEmpty
        {
            get { return ResourceManager.GetString("UserEmailIsEmpty", Culture); }
        }

        internal static string UserEmailTooLong
        {
            get { return ResourceManager.GetString("UserEmailTooLong", Culture); }
        }

        internal static string UserFirstNameTooLong
        {
            get { return ResourceManager.GetString("UserFirstNameTooLong", Culture); }
        }

        internal static string UserFiscalCodeTooLong
        {
            get { return ResourceManager.GetString("UserFiscalCodeTooLong", Culture); }
        }

        internal static string UserLastNameTooLong
        {
            get { return ResourceManager.GetString("UserLastNameTooLong", Culture); }
        }

        internal static string UserPasswordTooLong
        {
            get { return ResourceManager.GetString("UserPasswordTooLong", Culture); }
        }

        internal static string UserSalesRepCodeTooLong
        {
            get { return ResourceManager.GetString("UserSalesRepCodeTooLong", Culture); }
        }

        internal static string UserShippingAddressL1TooLong
        {
            get { return ResourceManager.GetString("UserShippingAddressL1TooLong", Culture); }
        }

        internal static string UserShippingAddressL2TooLong
        {
            get { return ResourceManager.GetString("UserShippingAddressL2TooLong", Culture); }
        }

        internal static string UserShippingAddressL3TooLong
        {
            get { return ResourceManager.GetString("UserShippingAddressL3TooLong", Culture); }
        }

        internal static string UserShippingAddressL4TooLong
        {
            get { return ResourceManager.GetString("UserShippingAddressL4TooLong", Culture); }
        }

        internal static string UserShippingAddressTooLong
        {
            get { return ResourceManager.GetString("UserShippingAddressTooLong", Culture); }
        }

        internal static string UserShippingCityTooLong
        {
            get { return ResourceManager.GetString("UserShippingCityTooLong", Culture); }
        }

        internal static string UserShippingCompanyTooLong
        {
            get { return ResourceManager.GetString("UserShippingCompanyTooLong", Culture); }
        }

        internal static string UserShippingCountryISOCodeTooLong
        {
            get { return ResourceManager.GetString("UserShippingCountryISOCodeTooLong", Culture); }
        }

        internal static string UserShippingFirstNameTooLong
        {
            get { return ResourceManager.GetString("UserShippingFirstNameTooLong", Culture); }
        }

        internal static string UserShippingLabelsEmpty
        {
            get { return ResourceManager.GetString("UserShippingLabelsEmpty", Culture); }
        }

        internal static string UserShippingLastNameTooLong
        {
            get { return ResourceManager.GetString("UserShippingLastNameTooLong", Culture); }
        }

        internal static string UserShippingPhoneTooLong
        {
            get { return ResourceManager.GetString("UserShippingPhoneTooLong", Culture); }
        }

        internal static string UserShippingStateTooLong
        {
            get { return ResourceManager.GetString("UserShippingStateTooLong", Culture); }
        }

        internal static string UserShippingZipCodeTooLong
        {
            get { return ResourceManager.GetString("UserShippingZipCodeTooLong", Culture); }
        }

        internal static string UserTitleTooLong
        {
            get { return ResourceManager.GetString("UserTitleTooLong", Culture); }
        }

        internal static string UserVATNumberTooLong
        {
            get { return ResourceManager.GetString("UserVATNumberTooLong", Culture); }
        }

        internal static string WebBlockTooLong
        {
            get { return ResourceManager.GetString("WebBlockTooLong", Culture); }
        }

        internal static string WeightInvalid
        {
            get { return ResourceManager.GetString("WeightInvalid", Culture); }
        }

        internal static string ZipCodeMandatory
        {
            get { return ResourceManager.GetString("ZipCodeMandatory", Culture); }
        }

        internal static string ZipCodeTooLong
        {
            get { return ResourceManager.GetString("ZipCodeTooLong", Culture); }
        }

        internal static string ZoomImgFileNameTooLong
        {
            get { return ResourceManager.GetString("ZoomImgFileNameTooLong", Culture); }
        }
    }
}
