/*
//
//  Description of the Ox.ProxyApplicationServices.FactoryProxyApplicationServices class
//
// Project: 		DALRAREL
//
*/
using System;
using Ox.Framework.Sys.Interfaces;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.ProxyApplicationServices
{
    #region FactoryProxyApplicationServices
    ///<Summary>
    /// Description du type Ox.ProxyApplicationServices.FactoryProxyApplicationServices
    ///</Summary>
    sealed class FactoryProxyApplicationServices : AbstractFactoryApplicationServices, IFactoryApplicationServices, IOxFactoryApplicationServices, IDisposable
    {
        #region Constructor and Destructor
        /// <summary>
        /// The base factory receives this class's own assembly. PelmeZaHelpers.InnerInitialize
        /// builds a new instance on each Authentication call that passes its argument checks.
        /// PelmeZaHelpers.NewService casts it to IOxFactoryApplicationServices to build services by
        /// type.
        /// </summary>
        public FactoryProxyApplicationServices()
            : base(typeof(FactoryProxyApplicationServices).Assembly)
        {
        }
        #endregion
    }
    #endregion
}
