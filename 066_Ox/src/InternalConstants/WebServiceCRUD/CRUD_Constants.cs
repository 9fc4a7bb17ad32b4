namespace Ox.InternalConstants.WebServiceCRUD {

    /// <summary>
    /// These markers are HTML comments, so they stay invisible wherever the order instructions are
    /// rendered as HTML. Parsing code matches them as exact text, so changing any character stops
    /// existing instructions from being recognised.
    /// </summary>
    public static class OrderSpecialInstructionsCustomFieldsConst {
        /// <summary>
        /// "&lt;!--CUSTOMFIELDS--&gt;"
        /// </summary>
        public const string CustomFields = "<!--CUSTOMFIELDS-->";

        /// <summary>
        /// "&lt;!--CF1--&gt;"
        /// </summary>
        public const string CF1 = "<!--CF1-->";

        /// <summary>
        /// "&lt;!--CF2--&gt;"
        /// </summary>
        public const string CF2 = "<!--CF2-->";

        /// <summary>
        /// "&lt;!--CF3--&gt;"
        /// </summary>
        public const string CF3 = "<!--CF3-->";

        /// <summary>
        /// "&lt;!--CF4--&gt;"
        /// </summary>
        public const string CF4 = "<!--CF4-->";

        /// <summary>
        /// "&lt;!--CF5--&gt;"
        /// </summary>
        public const string CF5 = "<!--CF5-->";

        /// <summary>
        /// "&lt;!--CF6--&gt;"
        /// </summary>
        public const string CF6 = "<!--CF6-->";

        /// <summary>
        /// "&lt;!--CF7--&gt;"
        /// </summary>
        public const string CF7 = "<!--CF7-->";

        /// <summary>
        /// "&lt;!--[--&gt;:&lt;!--]--&gt;"
        /// </summary>
        public const string Seperator = "<!--[-->:<!--]-->";

        /// <summary>
        /// "&lt;!--DT"
        /// </summary>
        public const string DateStart = "<!--DT";

        /// <summary>
        /// "--&gt;"
        /// </summary>
        public const string DateEnd = "-->";
    }

    /// <summary>
    /// The enum is marked serializable, so its numeric values are what get stored and sent.
    /// Renumbering or reordering members changes the meaning of data that already exists.
    /// </summary>
    [System.SerializableAttribute()]
    public enum PaymentType {

        /// <remarks/>
        PayPal = 0,

        /// <remarks/>
        CC3x = 1,

        /// <remarks/>
        WireTransfer = 2,

        /// <remarks/>
        Check = 3,

        /// <summary>
        /// Explicit values keep CreditCards and Misc fixed at 4 and 5 even if members are inserted
        /// above them.
        /// </summary>
        CreditCards = 4,

        Misc = 5,
    }

    /// <summary>
    /// Each processor keeps a fixed numeric code. A "_3x" variant is always its base code plus 3,
    /// for example CCOffLine 40 and CCOffLine_3x 43, or Buyster 420 and Buyster_3x 423. A new
    /// variant should follow the same offset and must not reuse an existing value.
    /// </summary>
    [System.SerializableAttribute()]
    public enum ProcessorType {

        /// <remarks/>
        None = 0,

        /// <remarks/>
        Quotation = 10,

        /// <remarks/>
        HyperLink = 20,

        /// <remarks/>
        CCOffLine = 40,

        /// <remarks/>
        CCOffLine_3x = 43,

        /// <remarks/>
        Check = 50,

        /// <remarks/>
        WireTransfer = 52,

        /// <remarks/>
        COD = 60,

        /// <remarks/>
        CustomerAccount = 70,

        /// <remarks/>
        PayBox = 200,

        /// <remarks/>
        PayBoxSystem = 210,

        /// <remarks/>
        PayPal = 250,

        /// <remarks/>
        PayPalAccount = 251,

        /// <remarks/>
        PayPalH3S = 252,

        /// <remarks/>
        PayPalExpressCheckout = 255,

        /// <remarks/>
        BluePaid = 300,

        /// <remarks/>
        weXpay = 350,

        /// <remarks/>
        HiPay = 400,

        /// <remarks/>
        Buyster = 420,

        /// <remarks/>
        Buyster_3x = 423,

        /// <remarks/>
        Payline = 450,

        /// <remarks/>
        PayLine_3x = 453,

        /// <remarks/>
        CIC = 500,

        /// <remarks/>
        CIC_3x = 503,

        /// <remarks/>
        BanquesPopulaires_CyberPlus = 600,

        /// <remarks/>
        BanquesPopulaires_CyberPlus_3x = 603,

        /// <remarks/>
        CyberPlusSysPay = 610,

        /// <remarks/>
        CyberPlusSysPay_3x = 613,

        /// <remarks/>
        CreditAgricole_eTransactions = 700,

        /// <remarks/>
        CreditAgricole_eTransactions_3x = 703,

        /// <remarks/>
        CreditDuNord_WebAffaires = 800,

        /// <remarks/>
        CreditDuNord_WebAffaires_3x = 803,

        /// <remarks/>
        LaPoste = 900,

        /// <remarks/>
        LaPoste_3x = 903,

        /// <remarks/>
        BNP_Mercanet = 1000,

        /// <remarks/>
        BNP_Mercanet_3x = 1003,

        /// <remarks/>
        SocieteGenerale_Sogenactif = 1100,

        /// <remarks/>
        SocieteGenerale_Sogenactif_3x = 1103,

        /// <remarks/>
        CreditDuNord_Elysnet = 1200,

        /// <remarks/>
        CreditDuNord_Elysnet_3x = 1203,

        /// <remarks/>
        LCL_Sherlocks = 1300,

        /// <remarks/>
        LCL_Sherlocks_3x = 1303,

        /// <remarks/>
        OneEuroCom = 1400,

        /// <remarks/>
        Citelis = 1500,

        /// <remarks/>
        Citelis_3x = 1503,

        /// <remarks/>
        SwissBank_Saferpay = 2000,

        /// <remarks/>
        CaisseEpargne_SPPLUS = 3000,

        /// <remarks/>
        CaisseEpargne_SPPLUSRPO_SysPay_Single = 3010,

        /// <remarks/>
        CaisseEpargne_SPPLUSRPO_SysPay_Multi = 3013,

        /// <remarks/>
        Ogone = 4000,

        /// <remarks/>
        CB_RecieveAndPay = 5000,

        /// <remarks/>
        Sofinco_RecieveAndPay = 5010,

        /// <remarks/>
        KWIXO_CCards = 5020,

        /// <remarks/>
        MoneyBookers_Wallet = 6000,

        /// <remarks/>
        MoneyBookers_CC = 6001,

        /// <remarks/>
        CreditCall = 10100,

        /// <remarks/>
        MOTO = 10101,

        /// <remarks/>
        SagePay = 10500,

        /// <remarks/>
        BarclayCard = 10600,

        /// <remarks/>
        BarclayCard_Ogone = 10610,

        /// <remarks/>
        Servired = 20400,

        /// <remarks/>
        CECA = 20500,

        /// <remarks/>
        Sistema_4B = 20600,

        /// <remarks/>
        Sistema_4B_3x = 20603,

        /// <remarks/>
        BancaSella = 40100,
    }

    /// <summary>
    /// The underlying type is short, so values must stay within -32768..32767. Changing the
    /// underlying type changes the serialized width.
    /// </summary>
    [System.SerializableAttribute()]
    public enum ProductDiscountType : short {

        /// <remarks/>
        Percentage = 0,

        /// <remarks/>
        NewPrice = 1,

    }
    
    /// <summary>
    /// The codes step in tens and hundreds, which leaves room to add kinds between them without
    /// renumbering. Normal must stay 0, because that is the default value of an uninitialised
    /// field.
    /// </summary>
    [System.SerializableAttribute()]    
    public enum ProductType {

        /// <remarks/>
        Normal = 0,

        /// <remarks/>
        Parent = 100,

        /// <remarks/>
        WithOptions = 110,

        /// <summary>
        /// Bundle is set explicitly at 200 and does not follow from its position after WithOptions
        /// (110).
        /// </summary>
        Bundle = 200,
    }

    /// <summary>
    /// The value uses bracketed "[=]" and "[&amp;]" in place of plain "=" and "&amp;". This keeps
    /// it distinct from the query string of an ordinary URL. Code that splits it must look for the
    /// bracketed forms.
    /// </summary>
    public static class ProductUrlExternalLink {

        /// <summary>
        /// "hlid[=]2048[&amp;]href[=]"
        /// </summary>
        public const string DefaultValue = "hlid[=]2048[&]href[=]";
    }

    /// <summary>
    /// This marker is embedded as an HTML comment, so it is not shown in rendered output. It is
    /// matched as exact text.
    /// </summary>
    public static class RTFConst {

        /// <summary>
        /// "&lt;!--#WYSIWYG#--&gt;"
        /// </summary>
        public const string Value = "<!--#WYSIWYG#-->";
    }

    /// <summary>
    /// These strings are field keys exchanged with the service. Renaming a member is harmless, but
    /// changing a string breaks the lookup on the other side.
    /// </summary>
    public static class UserAddressFieldsName
    {

        /// <summary>
        ///"UserID"
        /// </summary>
        public const string UserID = "UserID";

        /// <summary>
        ///"Title"
        /// </summary>
        public const string Title = "Title";

        /// <summary>
        ///"Address"
        /// </summary>
        public const string Address = "Address";

        /// <summary>
        ///"FirstName"
        /// </summary>
        public const string FirstName = "FirstName";

        /// <summary>
        ///"LastName"
        /// </summary>
        public const string LastName = "LastName";

        /// <summary>
        ///"Company"
        /// </summary>
        public const string Company = "Company";

        /// <summary>
        ///"AddrLabel"
        /// </summary>
        public const string AddrLabel = "AddrLabel";

        /// <summary>
        ///"AddressBuilding"
        /// </summary>
        public const string AddressBuilding = "AddressBuilding";

        /// <summary>
        ///"AddressFloor"
        /// </summary>
        public const string AddressFloor = "AddressFloor";

        /// <summary>
        ///"AddressOtherInfo"
        /// </summary>
        public const string AddressOtherInfo = "AddressOtherInfo";

        /// <summary>
        ///"AddressStreet"
        /// </summary>
        public const string AddressStreet = "AddressStreet";

        /// <summary>
        ///"AddressL1"
        /// </summary>
        public const string AddressL1 = "AddressL1";

        /// <summary>
        ///"AddressL2"
        /// </summary>
        public const string AddressL2 = "AddressL2";

        /// <summary>
        ///"AddressL3"
        /// </summary>
        public const string AddressL3 = "AddressL3";

        /// <summary>
        ///"AddressL4"
        /// </summary>
        public const string AddressL4 = "AddressL4";

        /// <summary>
        ///"City"
        /// </summary>
        public const string City = "City";

        /// <summary>
        ///"ZipCode"
        /// </summary>
        public const string ZipCode = "ZipCode";

        /// <summary>
        ///"State"
        /// </summary>
        public const string State = "State";

        /// <summary>
        ///"CountryISOCode"
        /// </summary>
        public const string CountryISOCode = "CountryISOCode";

        /// <summary>
        ///"Phone"
        /// </summary>
        public const string Phone = "Phone";

        /// <summary>
        ///"ToDelete"
        /// </summary>
        public const string ToDelete = "ToDelete";
    }
}
