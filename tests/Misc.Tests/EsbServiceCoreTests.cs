using System;
using System.Collections.Generic;
using EsbServiceCore;
using EsbServiceCore.Message;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// 022_EsbServiceCore: sessions and host-service messages as JSON (over the fastJSON stand-in).
    /// </summary>
    public class EsbServiceCoreTests
    {
        private const string TpJson =
            "{\"user\":\"json-user\",\"legacy\":true,\"vnext\":false,\"hybrid\":true,\"keybid\":\"IT\"," +
            "\"xmltpsession\":\"<sessione><utente><login>mrossi</login><id>42</id></utente><client><remote_ip>10.0.0.9</remote_ip></client>" +
            "<azienda><id_azienda>7</id_azienda></azienda><preferenze><lang>it-IT</lang></preferenze></sessione>\"," +
            "\"tpCmd\":\"tp.exe -s SRV01 -d \\\"SALES\\\" -x\",\"tpSess\":\"S1\",\"tpWrk\":\"W1\",\"pipeid\":\"P1\",\"pipeready\":true,\"procid\":\"99\"}";

        [Fact]
        public void A_session_from_TP_json_reads_the_session_xml_and_the_start_command()
        {
            var session = new CSession(TpJson);

            Assert.Equal("mrossi", session.User);
            Assert.Equal("42", session.UserIdTP);
            Assert.Equal("10.0.0.9", session.TpClient);
            Assert.Equal("7", session.IdAziendaTP);
            Assert.Equal("it-IT", session.CultureInfo);
            Assert.Equal("SALES", session.Db);
            Assert.Equal("SRV01 ", session.DbServer);
            Assert.True(session.LegacyActive && session.HybridActive && session.PipeReady);
            Assert.False(session.VNextActive);
            Assert.Equal("W1", session.TpWorkarea);
            Assert.Equal(CSession.ESessionStatus.Active, session.Stato);
            Assert.False(string.IsNullOrEmpty(session.Token));
        }

        [Fact]
        public void A_session_with_broken_xml_keeps_the_json_values()
        {
            var json = JObject.Parse(TpJson);
            json["xmltpsession"] = "<sessione><utente>";
            var session = new CSession(json.ToString());

            Assert.Equal("json-user", session.User);
            Assert.Equal("", session.UserIdTP);
            Assert.Equal("SALES", session.Db);
        }

        [Fact]
        public void ToJSon_and_FromJSon_restore_the_same_session()
        {
            var session = new CSession(TpJson) { ConnectionString = "Server=x", Stato = CSession.ESessionStatus.Persisted, IdAziendaAlyante = "A1" };

            var copy = CSession.FromJSon(session.ToJSon());

            Assert.Equal(session.Token, copy.Token);
            Assert.Equal(session.User, copy.User);
            Assert.Equal(session.UserIdTP, copy.UserIdTP);
            Assert.Equal("Server=x", copy.ConnectionString);
            Assert.Equal(CSession.ESessionStatus.Persisted, copy.Stato);
            Assert.Equal("A1", copy.IdAziendaAlyante);
            Assert.Equal(session.DbServer, copy.DbServer);
            Assert.Equal(session.XmlTpSession, copy.XmlTpSession);
            Assert.Equal(session.SessionStartTime.ToUniversalTime(), copy.SessionStartTime.ToUniversalTime());
        }

        [Fact]
        public void Update_overwrites_the_session_and_FromJSon_of_bad_json_is_null()
        {
            var session = new CSession();
            var other = new CSession(TpJson);

            session.Update(other.ToJSon());

            Assert.Equal(other.Token, session.Token);
            Assert.Equal("SALES", session.Db);
            Assert.Null(CSession.FromJSon("{ not json"));
        }

        [Fact]
        public void Messages_are_written_with_underscore_names_and_enum_values()
        {
            var message = new CHostServiceMessage(EMessageType.Request) { pipeName = "pipe1" };
            message.request.Command = ECommand.CUSTOM;
            message.request.Headers[MessageHeaders.source] = "a";
            message.request.Parameters[EParameters.CustomCmd] = "Query";

            var json = JObject.Parse(message.ToJSon());

            Assert.Equal((int)EMessageType.Request, (int)json["message_type"]);
            Assert.Equal("pipe1", (string)json["pipe_name"]);
            Assert.Equal((int)ECommand.CUSTOM, (int)json["request"]["command"]);
            Assert.Equal("a", (string)json["request"]["headers"]["source"]);
            Assert.Equal(message.Id, Guid.Parse((string)json["id"]));

            var identity = JObject.Parse(new CHostServiceIdentity { FilterRule = "r" }.ToJSon());
            Assert.Equal("r", (string)identity["filter_rule"]);
            Assert.Null(identity["working_pipe"].ToObject<string>());
            Assert.Equal("", (string)JObject.Parse(new CStartupDecodeCommand().ToJSon())["correlation_id"]);
        }

        [Fact]
        public void A_response_swaps_the_request_route_and_keeps_the_custom_command()
        {
            var request = new CHostServiceRequest { Command = ECommand.CUSTOM };
            request.Headers.Add(MessageHeaders.source, "A");
            request.Headers.Add(MessageHeaders.target, "B");
            request.Parameters.Add(EParameters.CustomCmd, "Close");

            var response = new CHostServiceResponse(request);

            Assert.Equal("B", response.Headers[MessageHeaders.source]);
            Assert.Equal("A", response.Headers[MessageHeaders.target]);
            Assert.Equal("Close", response.Parameters[EParameters.CustomCmd]);
            Assert.Equal(EResponse.OK, response.Response);

            request.Parameters.Clear();
            Assert.Throws<KeyNotFoundException>(() => new CHostServiceResponse(request));
            Assert.Throws<KeyNotFoundException>(() => new CHostServiceResponse(new CHostServiceRequest()));
        }
    }
}
