/*
 * Defines the COM dispatch interface that WFOClient implements, with fixed DispIds so that
 * late-bound callers keep binding by number. Initialize is expected before the other calls. Most
 * Boolean results are paired with StatusCode and ErrorDescription, which carry the failure
 * details. Publish chains the subscription check, subscription, entity load and event load in one
 * call.
 */
using System;

using System.Runtime.InteropServices;

namespace SolraDex.FenriVia.WFO.Client
{
    /// <summary>
    /// This GUID equals WFOClient.InterfaceId.
    /// </summary>
    [Guid("deea1601-62da-4cdc-9494-21c8e2b4fbbf")]
    public interface IWFOClient
    {
        #region Proprietà
        [DispId(1)]
        int StatusCode { get; }

        [DispId(2)]
        string ErrorDescription { get; }
       
        [DispId(3)]
        bool Initialize(string connectionString, int azienda, string utente);

        [DispId(4)]
        bool IsActivated { get; }
        #endregion

        #region API

        [DispId(5)]
        bool Publish();

        [DispId(6)]
        bool Subscribe();

        [DispId(7)]
        bool Unsubscribe();

        [DispId(8)]
        bool IsSubscribe();

        [DispId(9)]
        bool IsUseEntity(string nomeEntita);
        
        [DispId(10)]
        bool LoadEntities();
 
        [DispId(11)]
        bool LoadApplicationEvents();
        
        [DispId(12)]
        bool LoadServices();
        
        [DispId(13)]
        bool UpdateAttribute(string nomeEntita, string nomeAttributo);
        #endregion


        [DispId(14)]
        bool CheckSolnoVio();
        [DispId(15)]
        bool UpdateEntities();
        /// <summary>
        /// Unlike most members, the implementation catches no exceptions here, so failures reach
        /// the caller as exceptions.
        /// </summary>
        [DispId(16)]
        bool InstallaFlussi(Boolean noPubblicati = true);
        [DispId(17)]
        void AddFlussoPath(string path);
        [DispId(18)]
        void AddFlussoFilterId(int id);
    }
}
