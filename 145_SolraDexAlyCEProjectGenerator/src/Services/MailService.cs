/*
 * Builds a mail message from a MailRequest and sends it through an SmtpClient configured from the
 * request's host, optional port, SSL flag and credentials. The sender address also becomes the
 * From address. Recipients and attachments are added in request order. Either the alternate view
 * or the plain body is used, never both. After the send, whether it succeeds or throws, the
 * attachments and the request's own attachment items are disposed, so the caller gives up
 * ownership of them and cannot reuse them for another send.
 */
using System.Linq;
using System.Net;
using System.Net.Mail;
using System.Threading.Tasks;
using SolraDex.AlyCE.ProjectGenerator.Services.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Model.Mail;

namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    public class MailService : IMailService
    {
        public async Task SendAsync(MailRequest request)
        {
            // The using block disposes the message on every exit path, including when
            // SendMailAsync throws.
            using (var mail = new MailMessage())
            {
                // The smtp server
                var server = request.ServerConfiguration.Port.HasValue
                                 ? new SmtpClient(request.ServerConfiguration.Host, request.ServerConfiguration.Port.Value)
                                 : new SmtpClient(request.ServerConfiguration.Host);

                // Use ssl?
                server.EnableSsl = request.ServerConfiguration.EnableSsl;

                // The credential to authenticate
                if (!string.IsNullOrEmpty(request.UserInfo.Domain))
                    server.Credentials = new NetworkCredential(request.UserInfo.User, request.UserInfo.Password, request.UserInfo.Domain);
                else
                    server.Credentials = new NetworkCredential(request.UserInfo.User, request.UserInfo.Password);

                // The sender
                if (!string.IsNullOrEmpty(request.SenderInfo.DisplayName)) mail.Sender = new MailAddress(request.SenderInfo.Address, request.SenderInfo.DisplayName);
                else mail.Sender = new MailAddress(request.SenderInfo.Address);


                // The recipients
                foreach (string recipient in request.Recipients)
                {
                    // A recipient string already present in To is skipped, so a repeated entry in
                    // Recipients adds only one address.
                    if (mail.To.All(r => r.Address != recipient))
                        mail.To.Add(new MailAddress(recipient.Trim()));
                }

                // the attachments    
                foreach (var attachment in request.MessageInfo.Attachments)
                {
                    // Item1 of each tuple is disposed in the finally block below, so it must not
                    // be shared with anything that outlives this call.
                    mail.Attachments.Add(new Attachment(attachment.Item1, attachment.Item2));
                }
                // The subject
                mail.Subject = request.MessageInfo.Subject;

                // The from
                mail.From = mail.Sender;
                // With an alternate view, the request's Body and IsBodyHtml are ignored.
                if (request.MessageInfo.AlternateView != null)
                {
                    mail.AlternateViews.Add(request.MessageInfo.AlternateView);
                    mail.IsBodyHtml = true; // alternate views body are always html
                }
                else
                {
                    // The message
                    mail.Body = request.MessageInfo.Body;

                    // The message is html?
                    mail.IsBodyHtml = request.MessageInfo.IsBodyHtml;
                }
                
                // Try to send the mail
                try
                {
                    // A send failure propagates to the caller only after the finally block has
                    // released the attachments.
                    await server.SendMailAsync(mail);
                }
                finally
                {
                    // Both loops run after success and after failure, so every stream is released
                    // even when the SMTP call throws.
                    foreach (Attachment attachment in mail.Attachments)
                    {
                        attachment.Dispose();
                    }
                    foreach (var attachment in request.MessageInfo.Attachments)
                    {
                        attachment.Item1.Dispose();
                    }
                }
            }
        }
    }
}
