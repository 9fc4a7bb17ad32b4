/*
//
//  Description of the Ox.ProxyApplicationServices.BaseProxyApplicationService class
//
// Project: 		DALRAREL
//
*/
using System;
using System.Diagnostics;
using System.Collections.Generic;
using Ox.Sys.JalsaLio;
using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.Configuration;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using Ox.Sys.OxModel;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;

namespace Ox.ProxyApplicationServices
{
    /// <summary>
    /// Base for every proxy service in this assembly; it holds the AppId sent with each call and
    /// relays HTTP form post errors to subscribers.
    /// </summary>
    [DebuggerDisplay("AppId = {AppId}")]
    abstract class BaseProxyApplicationService : OxAbstractService, IHttpFormPostErrorEvent, IAppInformation
	{
        #region Data
        /// <summary>
        /// Taken once from MelneLinInformations when the service is created, so an AppId set later by
        /// Authentication only reaches services created after it.
        /// </summary>
        string _AppId = MelneLinInformations.CurrentAppId;
        #endregion

        #region Events
        public event HttpFormPostErrorHandler SendError;
        #endregion

        #region Constructor and Destructor

        #endregion

        #region Properties
        ///<Summary>
        /// Get / Set the current AppId
        ///</Summary>
        public string AppId
        {
            get { return _AppId; }
            internal set { _AppId = value; }
        }
        #endregion
        #region Methods
        /// <summary>
        /// Returns null rather than an empty pair when no AppId is set, so callers can leave the
        /// parameter out.
        /// </summary>
        internal KeyValuePair<string, string>? GetAppid()
        {
            if (!String.IsNullOrEmpty(_AppId))
                return new KeyValuePair<string, string>("AppId", _AppId);
            return null;
        }

        // Help Methods

        internal void HttpFormPostErrorHandler(object sender, HttpFormPostErrorArgs args)
        {
            // With no subscriber the failed post is never retried; a subscriber decides by setting
            // args.Retry itself.
            if (SendError != null)
                SendError(sender, args);
            else
                args.Retry = false;
        }

        #endregion
    }
}
