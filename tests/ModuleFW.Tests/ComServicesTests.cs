using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The services of FW_TabelleModulo that work through VB6 COM servers, reached by the session's
    /// bridge (FWBO_COMWRAPPER) under their ProgIds: the mail server (FWBO_MAILSERVER) that sends by
    /// SMTP, here to the tests' SMTP server, and the expression evaluator (FWBO_ESPRESSIONE) of the
    /// extended conditions of the business events.
    /// </summary>
    [Collection("Session")]
    public class ComServicesTests : IDisposable
    {
        private readonly CoSession _session;

        public ComServicesTests()
        {
            _session = new CoSession().Open();
            // The VB6 bridge of the session, opened with the application user's password.
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void InviaMailSMTP_SendsTheMailToItsRecipients()
        {
            using (var smtp = new FakeSmtpServer())
            using (var service = new BizFactory().CreateService<IMailService>())
            {
                service.Initialize();
                var mail = new MailParams { Subject = "Ordine 12 confermato", Body = "L'ordine 12 e' stato confermato.", Ditta = 1, IsPrior = true, SilentMode = true };
                mail.Recipients.Add(new Recipient { MailAddress = "mario.rossi@127.0.0.1", Description = "Mario Rossi" });
                mail.Recipients.Add(null);
                mail.Recipients.Add(new Recipient { MailAddress = "ufficio.vendite@127.0.0.1", Description = "Vendite" });
                string number, description;

                Assert.True(service.InviaMailSMTP(mail, out number, out description));

                Assert.Equal("0", number);
                var sent = smtp.Mails.Single();
                Assert.Equal("alyante@127.0.0.1", sent.From);
                Assert.Equal(new[] { "mario.rossi@127.0.0.1", "ufficio.vendite@127.0.0.1" }, sent.To);
                Assert.Contains("Subject: Ordine 12 confermato", sent.Data);
                Assert.Contains("Priority: urgent", sent.Data, StringComparison.OrdinalIgnoreCase);
            }
        }

        [Fact]
        public void InviaMailSMTP_WithoutRecipients_SendsNothing_AndAnInvalidAddressIsNotARecipient()
        {
            using (var smtp = new FakeSmtpServer())
            using (var service = new BizFactory().CreateService<IMailService>())
            {
                service.Initialize();
                var mail = new MailParams { Subject = "Prova", Body = "Prova" };
                string number, description;

                Assert.False(service.InviaMailSMTP(mail, out number, out description));
                Assert.Null(number);

                mail.Recipients.Add(new Recipient { MailAddress = "non un indirizzo", Description = "?" });
                Assert.False(service.InviaMailSMTP(mail, out number, out description));
                Assert.Equal("1", number);
                Assert.Empty(smtp.Mails);
            }
        }

        [Fact]
        public void EvaluateCondition_EvaluatesTheExtendedConditionOverTheArguments()
        {
            using (var service = new BizFactory().CreateService<IAttivazioneEventoGestionaleService>())
            {
                service.Initialize();
                var arguments = new Dictionary<string, object> { { "IMPORTO", 1500m }, { "CLI_COD", "C0001" } };
                string error;

                Assert.True(service.EvaluateCondition("IMPORTO > 1000 AND CLI_COD = 'C0001'", arguments, out error));
                Assert.Null(error);
                Assert.False(service.EvaluateCondition("IMPORTO > 2000", arguments, out error));
                Assert.Null(error);
            }
        }

        [Fact]
        public void EvaluateCondition_ExpressionInError_IsFalseWithTheEngineError()
        {
            using (var service = new BizFactory().CreateService<IAttivazioneEventoGestionaleService>())
            {
                service.Initialize();
                string error;

                Assert.False(service.EvaluateCondition("IMPORTO > AND", new Dictionary<string, object> { { "IMPORTO", 1m } }, out error));
                Assert.Contains("expSyntaxError", error);
                // A value that is no boolean does not parse as one.
                Assert.False(service.EvaluateCondition("IMPORTO * 2", new Dictionary<string, object> { { "IMPORTO", 1m } }, out error));
                Assert.Contains("Failed to parse Value '2'", error);
            }
        }
    }
}
