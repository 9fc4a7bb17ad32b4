/*
 * COM dispatch interface for a client object that Initialize sets up with company, environment,
 * base URL and credentials, and that then inserts process headers, bodies and confirmations, runs
 * a synchronisation, answers lookup searches and posts production or stock data. Failures are
 * reported through the ErrorCode and ErrorMessage properties or through ref arguments on
 * individual methods. The search methods return plain objects, which late-bound IDispatch callers
 * can handle.
 */
using System;
using System.Runtime.InteropServices;
using VO = PELTEVIK;
using TSA = PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;

namespace PELTEVIK
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICWSCaller
    {
        int ErrorCode { get; }
        string ErrorMessage { get; }
        string SynchronizerPath { get; set; }

        void Initialize(int companyCode, string wmsEnvironment, string baseUrl, string userName, string password);
        
        void InsertProcessIni(IProcessHeader processHeader);

        void InsertProcessBody(IProcessBody processBody);

        void InsertProcessConfirm(IProcessHeader processHeader);

        void ExecuteSynch(string wmsEnvironment, string tseEnvironmentsIniFile);


        void Terminate();

        object ProcessTypeCHSearch(ref string errori);
        
        object WHOperTypeSearch(ref string errori);
        
        void SendTagDetailSN(TagDetailSN tagDetailSN);

        object LocationWHSearch(ref string errori);
        
        void InsertProductionOperation(IProductionOperation processHeader, ref Int32 errorCode, ref string erroreMessage);

        string InsertStockAvailability(IStockAvailability processHeader, ref Int32 errorCode, ref string erroreMessage);

        void ProcessVoidable(string masterKey);

        void CheckProcessVoidable(string masterKey, ref Int32 voidable);
    }
}
