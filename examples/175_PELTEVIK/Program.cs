// Does the part of the VB6 ERP program that calls the COM class PELTEVIK.CWSCaller: initialise, search the process
// types, send a process header, read the error info, terminate.
using System;
using PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;

static class Program
{
    static void Main(string[] args)
    {
        string baseUrl = args.Length > 0 ? args[0] : "http://127.0.0.1:8090/";
        var caller = new CWSCaller();
        caller.Initialize(1, "WMS", baseUrl, "admin", "admin");
        string errors = "";
        var types = (ProcessTypeCHSearchResultItem[])caller.ProcessTypeCHSearch(ref errors);
        Console.WriteLine("process types: {0} {1}", types.Length, errors);
        caller.InsertProcessIni(new ProcessHeader { Company = 1, MasterKey = "ORD-1", WMSProcessCode = "PICK", DocumentDate = DateTime.Today });
        Console.WriteLine("InsertProcessIni: ErrorCode {0} {1}", caller.ErrorCode, caller.ErrorMessage);
        caller.Terminate();
    }
}
