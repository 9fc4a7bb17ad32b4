namespace SolraDex.Alyante.TSIDclient
{
    // Marker contracts of the enterprise-bus messages (missing from the sources): TsBusMessageSender
    // sends any IMessageBody (VerifyStatusBody, SendMessageBody) and reads back an IMessageOutcome
    // (VerifyStatusOutcome, SendMessageOutcome); both travel as XML.

    public interface IMessageBody
    {
    }

    public interface IMessageOutcome
    {
    }
}
