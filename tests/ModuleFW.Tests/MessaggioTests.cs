using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The internal messages (MessaggioFWBiz.SendMessage): one message (FW8B_MESSAGGI) with a
    /// recipient row (FW8C) for each user, the first message of a thread being its own master.
    /// </summary>
    [Collection("Session")]
    public class MessaggioTests : IDisposable
    {
        private readonly CoSession _session;

        public MessaggioTests()
        {
            _session = new CoSession()
                .Biz("MessaggioFWBiz", "MessaggioFW", "FW_TabelleModulo")
                .Entity("MessaggioFW", "MessaggioFWBiz", "FW8B_MESSAGGI",
                    "*Id:System.Int64:FW8B_ID", "Oggetto:System.String:FW8B_OGGETTO", "Messaggio:System.String:FW8B_MESSAGGIO",
                    "IndTipo:System.Byte:FW8B_INDTIPO", "FlgImportante:System.Byte:FW8B_FLGIMPORTANTE", "Datascad:System.DateTime:FW8B_DATASCAD",
                    "IdmasterFw8b:System.Int64:FW8B_IDMASTER_FW8B", "IdFw07:System.Int32:FW8B_ID_FW07")
                .Entity("DestinatarioMessaggioFW", "MessaggioFWBiz", "FW8C_MSGDEST",
                    "*Id:System.Int64:FW8C_ID", "IdmessFw8b:System.Int64:FW8C_IDMESS_FW8B", "IdFw07:System.Int32:FW8C_ID_FW07", "IndRicevuta:System.Byte:FW8C_INDRICEVUTA")
                .Children("MessaggioFW", "DestinatariMessaggio", "DestinatarioMessaggioFW", "Id=IdmessFw8b")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void SendMessage_StoresTheMessageWithARecipientRowPerUser()
        {
            var message = new MessageParam
            {
                MessageType = MessageType.Personal,
                Subject = "Riunione",
                Body = "Alle 15 in sala riunioni.",
                IsPrior = true,
                Invoice = true,
                ExpiryDate = new DateTime(2024, 6, 30),
                Sender = new UtenteFW { Id = 12 },
                Recipients = { new UtenteFW { Id = 42 }, new UtenteFW { Id = 43 } },
            };
            string error;

            var sent = new BizFactory().CreateBiz<IMessaggioFWBiz>().SendMessage(message, out error);

            Assert.Null(error);
            Assert.NotNull(sent);
            var insert = FakeSql.CommandsOn("INSERT INTO FW8B_MESSAGGI").First();
            Assert.Equal("Riunione", insert.Parameter("FW8B_OGGETTO"));
            Assert.Equal((byte)MessageType.Personal, insert.Parameter("FW8B_INDTIPO"));
            Assert.Equal((byte)1, insert.Parameter("FW8B_FLGIMPORTANTE"));
            Assert.Equal(new DateTime(2024, 6, 30), insert.Parameter("FW8B_DATASCAD"));
            var recipients = FakeSql.CommandsOn("INSERT INTO FW8C_MSGDEST");
            Assert.Equal(new object[] { 42, 43 }, recipients.Select(r => r.Parameter("FW8C_ID_FW07")).OrderBy(i => i));
            Assert.All(recipients, r => Assert.Equal((byte)1, r.Parameter("FW8C_INDRICEVUTA")));
        }

        [Fact]
        public void SendMessage_WithoutRecipients_StoresNothing()
        {
            string error;

            var sent = new BizFactory().CreateBiz<IMessaggioFWBiz>().SendMessage(
                new MessageParam { Subject = "Prova" }, out error);

            Assert.Null(sent);
            Assert.Equal("Nessun destinatario per il messaggio", error);
            Assert.Empty(FakeSql.CommandsOn("INSERT INTO"));
        }
    }
}
