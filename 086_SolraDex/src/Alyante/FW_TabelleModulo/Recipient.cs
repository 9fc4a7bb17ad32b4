/*
 * One mail recipient: an address plus a display description.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    public class Recipient
    {
        public string MailAddress { get; set; }

        public string Description { get; set; }
    }
}
