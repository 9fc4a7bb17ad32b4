/*
 * Field-name strings and numeric limits for CRUD web service calls on categories, countries and
 * discount rules, plus keyword markers for category text. Every field-name constant has a value
 * equal to its identifier, so renaming a constant does not change the string unless the value is
 * edited too. Because all members are const, their values are copied into calling assemblies at
 * compile time.
 */
namespace Ox.InternalConstants.WebServiceCRUD
{
    public static class CategoryFieldsName
    {
        public const string CatCode = "CatCode";
        public const string Name = "Name";
        public const string Description = "Description";
        public const string ImgFileName = "ImgFileName";
        public const string ParentCatID = "ParentCatID";
        public const string MetaTitle = "MetaTitle";
        public const string MetaDescription = "MetaDescription";
        public const string MetaKeywords = "MetaKeywords";
        public const string ExternalID = "ExternalID";
        public const string Header = "Header";
        public const string LangID = "LangID";
        public const string LogicalName = "LogicalName";

        /// <summary>
        /// These numbers match CategoryType (6, 600, 1000, 1002) and CategoryMaxLevel.Product (10)
        /// in WebServiceCRUDEnums, so change them together; the image and user depth limits (5 and
        /// 1) have no constant here.
        /// </summary>
        public static class CategoryDefaultValue
        {
            public const int MaxDepth = 10;
            public const int CategoryTypeProduct = 6;
            public const int CategoryTypeProductFamily = 600;
            public const int CategoryTypeUser = 1002;
            public const int CategoryTypeImage = 1000;
        }
    }

    public static class CharacteristicMaxValues
    {
        public const int MaxCharacteristics = 50;
        public const int MaxValueCharacteristic = 300;
    }

    public static class CountryFieldsName
    {
        public const string Code = "Code";
        public const string Name = "Name";
        /// <summary>
        /// NameL1 to NameL6 are numbered slots, separate from the Name_XX fields that carry a
        /// language code suffix.
        /// </summary>
        public const string NameL1 = "NameL1";
        public const string NameL2 = "NameL2";
        public const string NameL3 = "NameL3";
        public const string NameL4 = "NameL4";
        public const string NameL5 = "NameL5";
        public const string NameL6 = "NameL6";
        public const string Name_FR = "Name_FR";
        public const string Name_EN = "Name_EN";
        public const string Name_ES = "Name_ES";
        public const string Name_DE = "Name_DE";
        public const string Name_IT = "Name_IT";
        public const string Name_NL = "Name_NL";
        public const string Name_CA = "Name_CA";
        public const string Visible = "Visible";
    }

    public static class DiscountRulesFieldsName
    {
        public const string Type = "Type";
        public const string Name = "Name";
        public const string DiscountCoupon = "DiscountCoupon";
        public const string DateBegin = "DateBegin";
        public const string DateEnd = "DateEnd";
        public const string DiscountValue = "DiscountValue";
        public const string TaskState = "TaskState";
        public const string SubType = "SubType";
        public const string UserID = "UserID";
        public const string ProductID = "ProductID";
        public const string DGridType = "DGridType";
        /// <summary>
        /// Both DGrid series run from index 0 to 9, ten fields each.
        /// </summary>
        public const string DGridLowerStep0 = "DGridLowerStep0";
        public const string DGridLowerStep1 = "DGridLowerStep1";
        public const string DGridLowerStep2 = "DGridLowerStep2";
        public const string DGridLowerStep3 = "DGridLowerStep3";
        public const string DGridLowerStep4 = "DGridLowerStep4";
        public const string DGridLowerStep5 = "DGridLowerStep5";
        public const string DGridLowerStep6 = "DGridLowerStep6";
        public const string DGridLowerStep7 = "DGridLowerStep7";
        public const string DGridLowerStep8 = "DGridLowerStep8";
        public const string DGridLowerStep9 = "DGridLowerStep9";
        public const string DGridDiscountLS0 = "DGridDiscountLS0";
        public const string DGridDiscountLS1 = "DGridDiscountLS1";
        public const string DGridDiscountLS2 = "DGridDiscountLS2";
        public const string DGridDiscountLS3 = "DGridDiscountLS3";
        public const string DGridDiscountLS4 = "DGridDiscountLS4";
        public const string DGridDiscountLS5 = "DGridDiscountLS5";
        public const string DGridDiscountLS6 = "DGridDiscountLS6";
        public const string DGridDiscountLS7 = "DGridDiscountLS7";
        public const string DGridDiscountLS8 = "DGridDiscountLS8";
        public const string DGridDiscountLS9 = "DGridDiscountLS9";
        public const string Position = "Position";
        public const string PriceIndex = "PriceIndex";
        public const string Visible = "Visible";
        public const string DiscountType = "DiscountType";
        public const string GridDiscountType = "GridDiscountType";
        public const string ShowStrikePrice = "ShowStrikePrice";
        public const string Active = "Active";
        public const string ProductFamily = "ProductFamily";
        public const string OriginalDiscount = "OriginalDiscount";
        public const string FamilyCatID = "FamilyCatID";
        public const string StopProcessingDiscount = "StopProcessingDiscount";

        /// <summary>
        /// Holds the same values as CategoryFieldsName.CategoryDefaultValue except
        /// CategoryTypeProductFamily, which is not declared here; keep both in step when values
        /// change.
        /// </summary>
        public static class CategoryDefaultValue
        {
            public const int MaxDepth = 10;
            public const int CategoryTypeProduct = 6;
            public const int CategoryTypeUser = 1002;
            public const int CategoryTypeImage = 1000;
        }
    }

    public static class KeyWordServiceCRUD
    {
        public static class Category
        {
            /// <summary>
            /// Markers for category keyword text: bracketed separator and end markers, a single
            /// backslash, and field prefixes that each end with [=]; for example, KW_Name + "Shoes"
            /// gives "Name[=]Shoes".
            /// </summary>
            public const string KW_Sep = "[/]";
            /// <summary>
            /// The C# literal "\\" is a single backslash character of length 1.
            /// </summary>
            public const string KW_SimpleSep = "\\";
            public const string KW_Name = "Name[=]";
            public const string KW_End = "[|]";
            public const string KW_Img = "Img[=]";
            public const string KW_Desc = "Desc[=]";
            public const string KW_Header = "Header[=]";
            public const string KW_MetaDesc = "MetaDesc[=]";
            public const string KW_MetaKeyWords = "MetaKW[=]";
            public const string KW_MetaTitle = "MetaTitle[=]";
        }
    }
}
