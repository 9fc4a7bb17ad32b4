/*
 * Holds, as process-wide static state, which web-service server the proxy talks to, and builds
 * service addresses by joining that server's base URL with a relative page path looked up by
 * service name. The static constructor fills both tables, then applies the context named in the
 * application settings through SetArgsContext, which calls SetContext. SetContext turns PROD,
 * SANDBOX, URL=address or TESTURL=address into the current server, IsProd and the authentication
 * page, then probes the server over HTTP and keeps the outcome in Result. Url reads the server at
 * call time, so it follows the last context set.
 */
using System;
using System.Collections;
using System.Text;
using System.ComponentModel;
using System.Net;
using System.Collections.Generic;

using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices.Resources;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Framework.Sys.Network.HTTPTransport.Utils;



namespace Ox.ProxyApplicationServices.Configuration
{
	internal static class ContextUrl
	{
        // Constantes de services
        internal const string URL_Name_ImageGalleryServices = "URL_ImageGalleryServices";
        internal const string URL_Name_ImagesListServices = "URL_ImagesListServices";

        //-- ProductServices
        internal const string URL_Name_ProductServices = "URL_ProductServices";
        /// <summary>
        /// Callers must use these constants as keys: the key text does not always match the field
        /// name, as here where URL_Name_ProductAttributesService maps to
        /// "URL_ProductAttributeService".
        /// </summary>
        internal const string URL_Name_ProductAttributesService = "URL_ProductAttributeService";
        internal const string URL_Name_UserServices = "URL_UserServices";
        internal const string URL_Name_TokenService = "URL_TokenService";
		internal const string URL_Name_OrderServices  = "URL_OrderServices";
		internal const string URL_Name_SalesRepServices  = "URL_SalesRepServices";
		internal const string URL_Name_ShippingTypeServices  = "URL_ShippingTypeServices";
		internal const string URL_Name_ProgressStateServices  = "URL_ProgressStateSServices";
		internal const string URL_Name_TaxRateServices  = "URL_TaxRateSServices";
		internal const string URL_Name_ProductWebBlockServices  = "URL_ProductWebBlockServices";
		internal const string URL_Name_AccountIdentityServices  = "URL_AccountIdentityServices";
		internal const string URL_Name_ProductCharacteristicsService  = "URL_ProductCharacteristicServices";
        internal const string URL_Name_ModuleInfoServices         = "URL_ModuleInfoServices";
        internal const string URL_Name_ProductRemoteURLServices   = "URL_ProductRemoteURLServices";
        internal const string URL_Name_ProductBundleServices      = "URL_ProductBundleServices" ;
        internal const string URL_Name_DiscountRuleServices       = "URL_DiscountRuleServices" ;
		internal const string URL_Name_ProductPackagingServices      = "URL_ProductPackagingServices" ;

        // Constantes 
        private const string URL_ServerName_SANDBOX = "https://websvcsandbox.example/WebServicesSandbox/";
        /// <summary>
        /// Base URLs end with '/' because Url joins them to relative paths such as
        /// httpservices/UserServices.aspx by plain concatenation.
        /// </summary>
        private const string URL_ServerName_PROD = "https://webservices.example/WebServices/";

        /// <summary>
        /// Chosen by SetContext as the authentication page for every context that is neither
        /// production nor SANDBOX.
        /// </summary>
        private const string CST_LOCAL_URL_AuthenticationASP = "http://localhost/antiquaire/login.asp?AuthKey=";
        /// <summary>
        /// Written only by SetContext, so it stays null until a context has been applied.
        /// </summary>
        private static string _URL_AuthenticationASP;

        /// <summary>
        /// Relative page paths; initUrls registers them under their URL_Name_ keys and Url joins
        /// them to the current server.
        /// </summary>
        private const string URL_ImageGalleryServices = @"httpservices/ImageGalleryServices.aspx";
        private const string URL_ImagesListServices = @"httpservices/ImagesListServices.aspx";

        //-- ProductServices
        private const string URL_ProductServices = @"httpservices/ProductServices.aspx";
        private const string URL_UserServices = @"httpservices/UserServices.aspx";
        private const string URL_TokenServices = @"httpservices/TokenServices.aspx";
        private const string URL_OrderServices = @"httpservices/OrderServices.aspx";
        private const string URL_SalesRepServices = @"httpservices/SalesRepServices.aspx";
        private const string URL_ShippingTypeServices = @"httpservices/ShippingTypeServices.aspx";
        private const string URL_ProgressStateServices = @"httpservices/ProgressStateServices.aspx";
        private const string URL_TaxRateServices = @"httpservices/TaxRateServices.aspx";
        private const string URL_ProductAttributesService = @"httpservices/ProductAttributesService.aspx";
        private const string URL_ProductWebBlockServices = @"httpservices/ProductWebBlockServices.aspx";
        internal const string URL_Name_Authentication = "URL_Authentication";
        private const string URL_Authentication = @"httpservices/AuthenticationService.aspx";
        private const string URL_AccountIdentityServices = @"httpservices/AccountIdentityServices.aspx";
        private const string URL_ProductCharacteristicServices = @"httpservices/ProductCharacteristicsServices.aspx";
        private const string URL_ProductRemoteURLServices        = "httpservices/ProductRemoteURLServices.aspx";
        private const string URL_ProductBundleServices           = "httpservices/ProductBundleServices.aspx" ;
        private const string URL_ModuleInfoServices              = "httpservices/ModuleInfoServices.aspx" ;        
        private const string URL_DiscountRuleServices            = "httpservices/DiscountRuleServices.aspx" ;        
        private const string URL_ProductPackagingServices        = "httpservices/ProductPackagingServices.aspx" ;        
        #region Déclare vars
        /// <summary>
        /// Maps a context name to a server base URL; SetContext overwrites the URL and TESTURL
        /// entries with the address given after '='.
        /// </summary>
        private static Hashtable _ServerNameList;
        /// <summary>
        /// Maps a service name to its relative page path; read by Url, GetUrls and
        /// GetAllNameService.
        /// </summary>
        private static Hashtable _URL;
        
        /// <summary>
        /// Starts as the production server and is replaced each time a context is applied.
        /// </summary>
        private static string _CurrentServerName;
        private static string _CurrentContext;
        /// <summary>
        /// Starts false even though the server starts as production; only SetContext changes it.
        /// </summary>
        private static bool _IsProd;
        
        /// <summary>
        /// Outcome of the last server probe made by SetContext.
        /// </summary>
        private static IDataResult<string> _Result;
        #endregion

        #region Constructor

        /// <summary>
        /// The two tables must exist before SetArgsContext runs, because SetContext reads and
        /// updates _ServerNameList.
        /// </summary>
        static ContextUrl()
        {
            _ServerNameList = init();
            _URL = initUrls();
            _CurrentServerName = ContextUrl.URL_ServerName_PROD;
            _IsProd = false;
            // The server can be chosen in the settings: PROD, SANDBOX or URL=address (for example
            // URL=http://127.0.0.1:8080/ for tries on this machine).
            string setting = ConfigurationUtils.ActifConfigManager.GetAppSetting(CST_SettingContext);
            // With an empty setting no context is applied and no probe is made: the server stays
            // production while IsProd stays false and URL_AuthenticationASP and Result stay null.
            if (!STRUtils.IsNullOrWhiteSpace(setting))
                SetArgsContext = new string[] { setting };
        }

        /// <summary>The name of the setting that chooses the server.</summary>
        internal const string CST_SettingContext = "PelmeZa.Context";
        #endregion

        #region static Property
        private static string _GetStringContext;

        internal static string GetStringContext
        {
            get { return ContextUrl._GetStringContext; }
        }

        /// <summary>
        /// The context key after parsing, such as "URL", without the address part.
        /// </summary>
        public static string CurrentContext
        {
            get	{ return ContextUrl._CurrentContext; }
        }

        public static string URL_AuthenticationASP
        {
            get { return _URL_AuthenticationASP; }
        }

        public static bool IsProd
        {
            get { return _IsProd; }
            private set { _IsProd = value; }
        }
        #endregion
        #region Contructors
        /// <summary>
        /// Besides building the table, turns off Expect: 100-continue process-wide; called once,
        /// from the static constructor.
        /// </summary>
        private static Hashtable initUrls()
        {
            System.Net.ServicePointManager.Expect100Continue = false; // désactivation de l'utilisation de la directive Expect 100-Continue lors des appels de services

            // The synchronized wrapper serializes writes, and Add throws on a duplicate key, so a
            // service name can be registered only once.
            Hashtable myInitUrls = Hashtable.Synchronized(new Hashtable());
            myInitUrls.Add(URL_Name_ImageGalleryServices, URL_ImageGalleryServices);
            myInitUrls.Add(URL_Name_ImagesListServices, URL_ImagesListServices);
            
            //-- ProductServices
            myInitUrls.Add(URL_Name_ProductServices, URL_ProductServices);

            myInitUrls.Add(URL_Name_OrderServices, URL_OrderServices);
            myInitUrls.Add(URL_Name_UserServices, URL_UserServices);
            myInitUrls.Add(URL_Name_TokenService, URL_TokenServices);
            myInitUrls.Add(URL_Name_Authentication, URL_Authentication);
            myInitUrls.Add(URL_Name_SalesRepServices, URL_SalesRepServices);
            myInitUrls.Add(URL_Name_ShippingTypeServices, URL_ShippingTypeServices);
            myInitUrls.Add(URL_Name_ProgressStateServices, URL_ProgressStateServices);
            myInitUrls.Add(URL_Name_TaxRateServices, URL_TaxRateServices);
            myInitUrls.Add(URL_Name_ProductAttributesService, URL_ProductAttributesService);
            myInitUrls.Add(URL_Name_ProductWebBlockServices, URL_ProductWebBlockServices);
            myInitUrls.Add(URL_Name_AccountIdentityServices, URL_AccountIdentityServices);
            myInitUrls.Add(URL_Name_ProductCharacteristicsService, URL_ProductCharacteristicServices);
            myInitUrls.Add(URL_Name_ModuleInfoServices, URL_ModuleInfoServices);
            myInitUrls.Add(URL_Name_ProductRemoteURLServices, URL_ProductRemoteURLServices);
            myInitUrls.Add(URL_Name_ProductBundleServices    , URL_ProductBundleServices);
            myInitUrls.Add(URL_Name_DiscountRuleServices     , URL_DiscountRuleServices);
            myInitUrls.Add(URL_Name_ProductPackagingServices     , URL_ProductPackagingServices);
            return myInitUrls;
        }

        /// <summary>
        /// ContainsKey on this table is case-sensitive, so a context "prod" is not found and
        /// SetContext falls back to production through its unknown-key branch.
        /// </summary>
        private static Hashtable init()
        {
            Hashtable myInit = Hashtable.Synchronized(new Hashtable());
            myInit.Add("PROD", ContextUrl.URL_ServerName_PROD);
            myInit.Add("SANDBOX", ContextUrl.URL_ServerName_SANDBOX);
            myInit.Add("URL", "Dynamic URL");
            myInit.Add("TESTURL", "Testing URL");
            return myInit;
        }
        #endregion
        #region Properties

		public static string CurrentServerName
		{
			get	{ return _CurrentServerName; }
		}

        //-- Response 
		public static IDataResult<string> Result
		{
			get	{ return _Result; }
		}

		public static bool IsError
		{
            get	{ return ResultServiceHelper.IsError(_Result); }
		}

        /// <summary>
        /// Write-only: first applies PROD, then applies the first argument whose text before '=' is
        /// a context key. If no argument matches, PROD stays applied.
        /// </summary>
        public static string[] SetArgsContext
        {
            set
            {
                // Applying PROD first gives a fallback, but it also runs a probe, so a matching
                // argument later causes a second probe.
                SetContext = "PROD";
                if ( CollectionUtils.IsElementArray(value))
                {
                    foreach (String myArg in value)
                    {
                        string[] myArgs  = STRUtils.StringToArrayString(myArg, '=');
                        // Only the key part is checked; SetContext then receives the whole
                        // argument, address included.
                        if (_ServerNameList.ContainsKey(myArgs[0]))
                        {
                            SetContext = myArg;
                            break;
                        }
                    }
                }
            } 
        }
        /// <summary>
        /// Applies a context string: splits key and address at '=', looks the key up, updates the
        /// server, IsProd and the authentication page, then probes the new server. An unknown key
        /// falls back to production.
        /// </summary>
        [Description("Usage Interne")]
        internal static string SetContext
		{
			set
			{
                _GetStringContext = value;
				string  myContext = STRUtils.CleanString(value);
				string  myValueUrl = null;
				if(!STRUtils.IsNullOrWhiteSpace(myContext))
				{
					if (STRUtils.ContainsIgnoreCase(myContext, "="))
					{
						string[] myArgs  = STRUtils.StringToArrayString(myContext, '=');
						myContext = STRUtils.CleanString(myArgs[0]);
						// A key without an address, such as "URL", leaves myValueUrl null, which
						// the URL branch below turns into PROD.
						if (myArgs.Length > 1)
						{
							myValueUrl = STRUtils.CleanString(myArgs[1]);
						}
					}	
				}

				// The lookup uses only the key, for example "SANDBOX" from "SANDBOX"; an unknown
				// key such as "TEST" takes the else branch.
				if (_ServerNameList.ContainsKey(myContext))
				{
					// URL and TESTURL take their server from the address part; the other keys keep
					// the fixed base URL from the table.
					if ((STRUtils.IdemTEXT("URL",myContext))  || (STRUtils.IdemTEXT("TESTURL",myContext)))
					{
						if (STRUtils.IsNullOrEmpty(myValueUrl))
						{
							// Without an address the context falls back to the production server
							// and IsProd becomes true.
							myContext = "PROD";
							IsProd = true;
						}
						else
						{
							// Overwrites the table entry, so the read into _CurrentServerName
							// below picks up this address.
							_ServerNameList[myContext] = HTTPTransportUtils.CompleteUrl(STRUtils.CleanString(myValueUrl));
                            IsProd = !STRUtils.ContainsIgnoreCase(myValueUrl, "localhost");
						}
					}
					else
					{
						// Of the fixed keys only PROD counts as production; SANDBOX gives false.
						IsProd = STRUtils.IdemTEXT("PROD", myContext);
					}

					_CurrentContext = myContext;
					_CurrentServerName = (string)_ServerNameList[myContext];
					
					//-- Authentification
					if (IsProd || STRUtils.IdemTEXT("SANDBOX",myContext) )
					{
                        _URL_AuthenticationASP = SR.UrlAuthentication;
					}
					else
					{
						_URL_AuthenticationASP = CST_LOCAL_URL_AuthenticationASP;
					}
				}
				else
				{
					// Unknown key: production server, IsProd true and the resource authentication
					// page, while _GetStringContext still holds the unknown raw text.
					_CurrentServerName = (string)_ServerNameList["PROD"];
					IsProd = true;
					_URL_AuthenticationASP = SR.UrlAuthentication;
					_CurrentContext = "PROD"; 		
				}

                // Drops the previous result before the new probe.
                ClassUtils.FreeAndNull(ref _Result);
                // Each context change probes the new base URL; the response result is disposed
                // when the block ends.
                using (IDataResult<HttpWebResponse> myResult = HttpHelper.GetResponse(_CurrentServerName))
                {

                    // For TESTURL, Result gets a readable report of the server, the authentication
                    // page and the probe outcome, built with NewDataResultEmptyError, and the
                    // method returns before the normal outcome is set.
                    if (STRUtils.IdemTEXT("TESTURL", myContext))
                    {
                        StringBuilder myExplication = new StringBuilder();
                        myExplication.AppendLine(_CurrentServerName);
                        myExplication.AppendLine("Authentication : " + _URL_AuthenticationASP);
                        if (myResult.IsError)
                        {
                            myExplication.AppendLine("URL KO");
                            myExplication.AppendLine("Error Message : ");
                            myExplication.AppendLine(myResult.ErrorDetails);
                            if (myResult.Error != null)
                            {
                                myExplication.AppendLine("Exception");
                                myExplication.AppendLine(ErreursUtils.ExceptionToString(myResult.Error));
                            }

                        }
                        else
                        {
                            myExplication.AppendLine("URL OK");
                        }
                        _Result = ResultServiceHelper.NewDataResultEmptyError<string>(myExplication.ToString());
                        return;
                    }

                    // A failed probe still leaves the new context applied; the failure shows only
                    // through Result and IsError.
                    if (myResult.IsError)
                    {
                        _Result = ResultServiceHelper.NewDataResultEmpty<string>(myResult);
                        return;
                    }

                    // On success Result carries the current base URL.
                    _Result = ResultServiceHelper.NewDataResultOk<string>(_CurrentServerName);
                }
                
            }
		}

        #endregion

        #region MethodeGetServiceURL
        
        /// <summary>
        /// Joins at call time, so after PROD, Url(URL_Name_UserServices) is the production base URL
        /// followed by httpservices/UserServices.aspx; an unknown name reads null from the table
        /// and yields just the base URL.
        /// </summary>
        public static string Url(string nameUrlService)
        {
            return _CurrentServerName + _URL[nameUrlService];
        }

        /// <summary>
        /// Relative paths only, without the server part, in Hashtable enumeration order rather than
        /// the order of registration.
        /// </summary>
        public static string[] GetUrls()
        {
            List<string> myLists = new List<string>(_URL.Keys.Count);
            foreach(DictionaryEntry myE in _URL)
            {
                myLists.Add(myE.Value.ToString());
            }
            return  myLists.ToArray();
        }
        
        /// <summary>
        /// Service names, also in Hashtable enumeration order rather than the order of
        /// registration.
        /// </summary>
        public static string[] GetAllNameService()
        {
            List<string> myListsServices = new List<string>(_URL.Keys.Count);
            foreach(DictionaryEntry myE in _URL)
            {
               myListsServices.Add(myE.Key.ToString());
            }
            return  myListsServices.ToArray();
        }
        #endregion
    }
}
