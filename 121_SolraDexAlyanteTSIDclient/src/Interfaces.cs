/*
 * Declares three COM-visible dual interfaces that expose an error, a registry status and a status
 * as read/write string properties. Because each interface is dual, COM callers can reach its
 * members through the vtable or, late-bound, through IDispatch by their DispId numbers.
 */
namespace SolraDex.Alyante.TSIDclient
{
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// COM clients identify the interface by this GUID, so changing it, or any DispId below, breaks
    /// callers already bound to the old values.
    /// </summary>
    [ComVisibleAttribute(true)]
    [GuidAttribute("88a5608d-80f2-4bdb-a33c-452e7b56b8d3")]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsDual)]
    public interface IVerifyStatusOutcomeError
    {
        
        /// <summary>
        /// DispIds restart at 1 in each interface, since they need to be unique only within one
        /// interface.
        /// </summary>
        [DispIdAttribute(1)]
        string Code
        {
            get;
            set;
        }
        
        [DispIdAttribute(2)]
        string Description
        {
            get;
            set;
        }
        
        /// <summary>
        /// Like every other member here, HResult is a string, so callers get text rather than a
        /// numeric code.
        /// </summary>
        [DispIdAttribute(3)]
        string HResult
        {
            get;
            set;
        }
        
        [DispIdAttribute(4)]
        string Source
        {
            get;
            set;
        }
        
        [DispIdAttribute(5)]
        string StackTrace
        {
            get;
            set;
        }
        
        [DispIdAttribute(6)]
        string InnerException
        {
            get;
            set;
        }
        
        [DispIdAttribute(7)]
        string TargetSite
        {
            get;
            set;
        }
    }

    [ComVisibleAttribute(true)]
    [GuidAttribute("6d2428ac-4fe9-4591-81a9-01f5df8d254f")]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsDual)]
    public interface IVerifyStatusOutcomeRegistryStatus
    {
        
        [DispIdAttribute(1)]
        string CompanyCode
        {
            get;
            set;
        }
        
        [DispIdAttribute(2)]
        string InstallationCode
        {
            get;
            set;
        }
        
        [DispIdAttribute(3)]
        string EnvironmentCode
        {
            get;
            set;
        }
        
        [DispIdAttribute(4)]
        string Uri
        {
            get;
            set;
        }
    }

    [ComVisibleAttribute(true)]
    [GuidAttribute("61bd8979-0aab-4162-972a-f2a0ed6a6f09")]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsDual)]
    public interface IVerifyStatusOutcomeStatus
    {
        
        [DispIdAttribute(1)]
        string Code
        {
            get;
            set;
        }

        [DispIdAttribute(2)]
        string Description
        {
            get;
            set;
        }

        [DispIdAttribute(3)]
        string Type
        {
            get;
            set;
        }
    }
}
