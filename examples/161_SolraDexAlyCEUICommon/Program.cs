// Example for 161_SolraDexAlyCEUICommon (the server-side UI engine): does the client host's part.
// ExampleHost derives from ProgramHost and gets the engine's messages as JSON, as the client sends
// them: the service's session data (user, company, connection string) opens the session, the
// device's CreateProgram starts a LookupProgram, and the device's lookup request (program type
// Service, service type Lookup, service name = the lookup) is answered by that program with the
// first page of the lookup's query, read through the lookup grid's data source (DataQuery), whose
// SQL goes to the SQL Server of the session's connection string. The engine's answers are printed;
// without a SQL Server the engine logs the connection error and takes no program.
// (The engine's own LookupForm builds on WPF's PresentationFramework, which Mono lacks.)
// Usage: UiEngineExample.exe [sqlConnectionString] [lookupName]
//        (defaults: a SQL Server on 127.0.0.1, the customer/supplier lookup ClienteFornitoreMG)
using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

internal static class Example
{
    private static int Main(string[] args)
    {
        string connectionString = args.Length > 0 ? args[0] : "Data Source=127.0.0.1;Initial Catalog=ALYANTE;User ID=alyuser;Password=alypwd;Connect Timeout=5";
        string lookupName = args.Length > 1 ? args[1] : "ClienteFornitoreMG";

        var host = new ExampleHost();
        host.NotifyMessage += (sessionId, payload) => Console.WriteLine("engine -> client: " + payload.Trim());
        host.UnhandledException += (sender, e) => Console.WriteLine("program error: " + e.UnhandledException.Message);
        host.Start("example-session", "example", true);

        var sessionData = new JObject
        {
            { "user", "admin" }, { "useridtp", "1" }, { "idaziendaalyante", "1" }, { "cultureinfo", "it" },
            { "connectionstring", connectionString }
        };
        host.OnMessage(Message("Service_Proteo", "Response", null, new JProperty("servicetoproteocommand", "GetSessionData"),
            new JProperty("parts", new JObject(new JProperty("sessionresponsedata", sessionData.ToString())))));
        var formId = Guid.NewGuid();
        host.OnMessage(Message("Device_Proteo", "Request", formId, new JProperty("devicetoproteocommand", "CreateProgram")));
        if (host.ProgramCount == 0)
        {
            Console.WriteLine("The engine started no program: it takes programs once a session is open, and its log above says why none is.");
            host.End();
            return 1;
        }
        host.OnMessage(Message("Device_Proteo", "Request", formId, new JProperty("programtype", "Service"),
            new JProperty("servicetype", "Lookup"), new JProperty("servicename", lookupName)));
        host.OnMessage(Message("Device_Proteo", "Request", formId, new JProperty("devicetoproteocommand", "ClearProgramControl")));
        Console.WriteLine("work area closed: {0} programs open, session {1}", host.ProgramCount, ServerSession.Current == null ? "closed" : "open");
        return 0;
    }

    private static string Message(string direction, string type, Guid? formId, params JProperty[] fields)
    {
        var msg = new JObject(new JProperty("id", Guid.NewGuid().ToString()), new JProperty("direction", direction),
            new JProperty("messagetype", type));
        if (formId != null) msg.Add("formid", formId.ToString());
        foreach (var field in fields) msg.Add(field);
        return msg.ToString();
    }
}

/// <summary>The client host: what the engine does once the session is open, and which program a message starts.</summary>
internal sealed class ExampleHost : ProgramHost
{
    public int ProgramCount
    {
        get { return Programs.Values.Count(p => !((LookupProgram)p).Closed); }
    }

    protected override void InitProtocol()
    {
        var session = ServerSession.Current;
        Console.WriteLine("session data processed: user {0}, company {1}, culture {2}", session.UserAccount.UserName,
            session.UserConfiguration.CompanyCode, session.UserConfiguration.Culture.Name);
    }

    protected override Program CreateProgram(ProteoMessage msg)
    {
        return new LookupProgram(this) { Id = Guid.Parse(msg.FormId) };
    }
}

/// <summary>The program: answers each lookup request with the lookup's row count and first page.</summary>
internal sealed class LookupProgram : Program
{
    public bool Closed;

    public LookupProgram(IProgramContainer container) : base(container) { }

    public override bool CanProcess(ProteoMessage msg) { return true; }

    protected override void EvaluateMessage(ProteoMessage msg)
    {
        if (msg.DeviceToProteoCommand == DeviceToProteoCommands.CreateProgram)
            Console.WriteLine("program {0} started", Id);
        if (msg.ServiceType != ProteoServiceType.Lookup) return;

        // The lookup's saved query, or the default one of its name, as the lookup form takes it.
        var item = FrameworkServices.DescriptorProvider.GetFirstQuery(msg.ServiceName);
        QueryDescriptor query = item != null
            ? FrameworkServices.QueryManager.GetQueryDescriptor(item)
            : QueryDescriptorHelper.CreateDefaultQueryDescriptor(msg.ServiceName);
        var data = new DataQuery(query);
        var columns = query.SelectList.Where(s => !s.Hidden).Select(s => s.Alias).ToList();
        var rows = data.GetPage(1).Select(row => columns.Select(row.GetValueByField).ToArray()).ToList();

        var answer = new ProteoMessage
        {
            Id = Guid.NewGuid(),
            Direction = ProteoMessageDirection.Proteo_To_Device,
            MessageType = ProteoMessageType.Response,
            ProgramType = ProteoProgramType.Service,
            ServiceType = ProteoServiceType.Lookup,
            ServiceName = msg.ServiceName
        };
        answer.AddPart("count", data.Count());
        answer.AddPart("columns", string.Join(",", columns));
        answer.AddPart("rows", Utils.ToJSON(rows));
        SendMessage(answer);
    }

    protected override void DecorateWithAdditionalAttributes(ProteoMessage msg) { }

    protected override void DisposeManagedResources() { Closed = true; }
}
