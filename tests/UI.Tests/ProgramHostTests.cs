// The session and program hosting of 161: the messages come in as JSON, as the client sends them.
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Messages;
using Domain.Tests;
using Newtonsoft.Json.Linq;
using Xunit;

namespace UI.Tests
{
    [Collection("Session")]
    public class ProgramHostTests : IDisposable
    {
        private const string SessionData =
            "{\"user\":\"mario\",\"useridtp\":\"7\",\"idaziendaalyante\":\"1\",\"cultureinfo\":\"it\"," +
            "\"connectionstring\":\"Data Source=127.0.0.1;Initial Catalog=ALYANTE;User ID=alyuser;Password=alypwd;Application Name=Alyante\"}";

        private readonly TestHost _host = new TestHost();
        private readonly List<JObject> _sent = new List<JObject>();

        public ProgramHostTests()
        {
            FakeDatabase.Install();
            FakeDatabase.Reset();
            FakeDatabase.Answer("FW07_APPUSER", new object[] { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" },
                new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            _host.NotifyMessage += (sessionId, payload) => _sent.Add(JObject.Parse(payload));
            _host.Start("S1", "ctx", true);
        }

        public void Dispose()
        {
            _host.End();
        }

        private void Receive(JObject msg)
        {
            _host.OnMessage(msg.ToString());
        }

        /// <summary>A message from the service as the client writes it: enums by name, parts as an object.</summary>
        private static JObject FromService(ProteoMessageType type, ServiceToProteoCommands command, string part, string value)
        {
            return new JObject(new JProperty("id", Guid.NewGuid().ToString()), new JProperty("direction", "Service_Proteo"),
                new JProperty("messagetype", type.ToString()), new JProperty("servicetoproteocommand", command.ToString()),
                new JProperty("parts", new JObject(new JProperty(part, value))));
        }

        private static JObject FromDevice(DeviceToProteoCommands command, Guid formId)
        {
            return new JObject(new JProperty("id", Guid.NewGuid().ToString()), new JProperty("direction", "Device_Proteo"),
                new JProperty("devicetoproteocommand", command.ToString()), new JProperty("formid", formId.ToString()));
        }

        [Fact]
        public void SessionDataOpensTheSessionAndProgramsGetTheirMessages()
        {
            var formId = Guid.NewGuid();
            Receive(FromDevice(DeviceToProteoCommands.CreateProgram, formId));
            Assert.Empty(_host.Created);

            Receive(FromService(ProteoMessageType.Response, ServiceToProteoCommands.GetSessionData, "sessionresponsedata", SessionData));

            Assert.Equal(1, _host.ProtocolStarts);
            Assert.Equal("mario", ServerSession.Current.UserAccount.UserName);
            Assert.Equal(12, ServerSession.Current.UserAccount.UserId);
            Assert.Equal("1", ServerSession.Current.UserConfiguration.CompanyCode);
            Assert.Equal("it-IT", ServerSession.Current.UserConfiguration.Culture.Name);

            Receive(FromDevice(DeviceToProteoCommands.CreateProgram, formId));
            var program = Assert.Single(_host.Created);
            Assert.Equal(formId, program.Id);
            Assert.Equal(DeviceToProteoCommands.CreateProgram, Assert.Single(program.Received).DeviceToProteoCommand);

            Receive(FromDevice(DeviceToProteoCommands.VBRenderAction, formId));
            Assert.Equal(2, program.Received.Count);

            program.SendMessage(new ProteoMessage { Id = Guid.NewGuid(), Direction = ProteoMessageDirection.Proteo_To_Device });
            Assert.Equal(formId.ToString(), (string)Assert.Single(_sent)["formid"]);

            Receive(FromService(ProteoMessageType.Request, ServiceToProteoCommands.CanEndWorkarea, "status", "m1"));
            Assert.Equal(2, _sent.Count);
            Assert.Equal("CanEndWorkarea", (string)_sent[1]["proteotoservicecommand"]);
            var response = _sent[1]["parts"].ToString();
            Assert.Contains("m1", response);
            Assert.Contains("Yes", response);

            Receive(FromDevice(DeviceToProteoCommands.ClearProgramControl, formId));
            Assert.True(program.Disposed);
            Assert.Null(ServerSession.Current);
        }

        [Fact]
        public void SessionDataWithoutCompanyOpensNoSession()
        {
            Receive(FromService(ProteoMessageType.Response, ServiceToProteoCommands.GetSessionData, "sessionresponsedata",
                SessionData.Replace("\"idaziendaalyante\":\"1\",", "")));
            Assert.Null(ServerSession.Current);

            Receive(FromDevice(DeviceToProteoCommands.CreateProgram, Guid.NewGuid()));
            Assert.Empty(_host.Created);
        }

        [Fact]
        public void SessionDataWithoutConnectionStringStartsNoProtocol()
        {
            Receive(FromService(ProteoMessageType.Response, ServiceToProteoCommands.GetSessionData, "sessionresponsedata",
                SessionData.Replace("\"connectionstring\"", "\"unused\"")));
            Assert.Equal(0, _host.ProtocolStarts);
        }

        [Fact]
        public void StartProcessPartIsRead()
        {
            var info = (StartProcessInfo)_host.DeserializePart("StartProcessInfo",
                "{\"processname\":\"Ordini.Form, SolraDex.Ordini, NextLayout\",\"modal\":true,\"idvocets\":\"42\"," +
                "\"optionalargs\":\"{\\\"opid\\\":\\\"op-1\\\",\\\"anno\\\":\\\"2024\\\"}\"}");

            Assert.Equal("Ordini.Form, SolraDex.Ordini", info.ProcessName);
            Assert.True(info.NextLayout);
            Assert.True(info.Modal);
            Assert.Equal(42, info.IdVoceTS);
            Assert.Equal("op-1", info.OperationId);
            Assert.Equal("2024", Assert.Single(info.OptionalArgs).Value);

            Assert.Throws<ArgumentException>(() => _host.DeserializePart("StartProcessInfo", "{\"modal\":true}"));
            Assert.Throws<ArgumentOutOfRangeException>(() => _host.DeserializePart("Unknown", "{}"));
        }

        private sealed class TestHost : ProgramHost
        {
            public readonly List<TestProgram> Created = new List<TestProgram>();
            public int ProtocolStarts;

            protected override void InitProtocol()
            {
                ProtocolStarts++;
            }

            protected override Program CreateProgram(ProteoMessage msg)
            {
                var program = new TestProgram(this) { Id = Guid.Parse(msg.FormId) };
                Created.Add(program);
                return program;
            }
        }

        private sealed class TestProgram : Program
        {
            public readonly List<ProteoMessage> Received = new List<ProteoMessage>();
            public bool Disposed;

            public TestProgram(IProgramContainer container) : base(container) { }

            public override bool CanProcess(ProteoMessage msg) { return true; }

            protected override void EvaluateMessage(ProteoMessage msg) { Received.Add(msg); }

            protected override void DecorateWithAdditionalAttributes(ProteoMessage msg) { }

            protected override void DisposeManagedResources() { Disposed = true; }
        }
    }
}
