/*
 * Holds the identity for one token. The token is fixed at construction. Every other field has an
 * internal setter, which PelmeZaHelpers.Authentication fills from the server's semicolon-separated
 * reply. Until then, Status stays Unauthorized and AccountId and LangId stay -1.
 * ExpandableObjectConverter lets property grids open the object's properties.
 */
using System.ComponentModel;
using Ox.Sys;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxModel;
using Ox.Sys.JalsaLio.Entity.OxModel.List;
using Ox.Framework.Sys.Utils;
using System.Diagnostics;
using Ox.Sys.OxSecurity;
using Ox.Sys.Network;

namespace Ox.ProxyApplicationServices
{
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [DebuggerDisplay("Status = {Status}; AccountId = {AccountId}; SiteName = {SiteName}; Email = {Email}")]
    sealed class ProxyWSIdentity : OxObject, IWSIdentity
    {
        #region Data

        AuthenticationStatusCode _Status = AuthenticationStatusCode.Unauthorized;
        string _Token;
        /// <summary>
        /// -1 marks an account id not yet read from the server; LangId uses the same convention.
        /// </summary>
        int _AccountId = -1;
        string _SiteName;
        int _LangId = -1;
        string _IsoLang;
        string _CountryISOCode;
        bool _IsOpenEntreprise;
        string _Email;
        bool _IsAdmin;
        #endregion

        #region Constructor and Destructor

        /// <summary>
        /// This constructor sets the status directly. The internal constructor keeps the
        /// Unauthorized default until Authentication decides.
        /// </summary>
        public ProxyWSIdentity(string token, AuthenticationStatusCode status)
		{
            _Token = token;
            _Status = status;
		}
        #endregion

        #region Properties

        public string SiteName
        {
            get { return _SiteName; }
            internal set { _SiteName = value; }
        }

        public string Token
        {
            get { return _Token; }
        }

        public AuthenticationStatusCode Status
        {
            get { return _Status; }
            internal set { _Status = value; }
        }
        /// <summary>
        /// Authentication uses this constructor with the untrimmed token.
        /// </summary>
        internal ProxyWSIdentity(string token)
        {
            _Token = token;
        }

        public int AccountId
        {
            get { return _AccountId; }
            internal set { _AccountId = value; }
        }

        public int LangId
        {
            get { return _LangId; }
            internal set { _LangId = value; }
        }

        public string IsoLang
        {
            get { return _IsoLang; }
            internal set { _IsoLang = value; }
        }

        public string CountryISOCode
        {
            get { return _CountryISOCode; }
            internal set { _CountryISOCode = value; }
        }

        public string Email
        {
            get { return _Email; }
            internal set { _Email = value; }
        }

        public bool IsAdmin
        {
            get { return _IsAdmin; }
            internal set { _IsAdmin = value; }
        }

        public bool IsOpenEntreprise
        {
            get { return _IsOpenEntreprise; }
            internal set { _IsOpenEntreprise = value; }
        }

        /// <summary>
        /// Defaults to 0 here. Authentication writes -1 when the ninth reply field is missing or
        /// not a number.
        /// </summary>
        int currencyCode;
        public int CurrencyCode
        {
            get { return currencyCode; }
            internal set { currencyCode = value; }
        }

        string securityKey;
        public string SecurityKey
        {
            get { return securityKey; }
            internal set { securityKey = value; }
        }
        #endregion
    }
}
