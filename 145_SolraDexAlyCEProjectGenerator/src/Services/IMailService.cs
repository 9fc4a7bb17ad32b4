/*
 * Internal mail sender that sends a request asynchronously and returns the task.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    using System.Threading.Tasks;
    using SolraDex.AlyCE.ProjectGenerator.Model.Mail;

    internal interface IMailService
    {
        Task SendAsync(MailRequest request);
    }
}
