/*
 * Sends a typed request over the enterprise bus and returns the typed reply. The head and body are
 * serialized, a hash of the serialized head with the password appended is sent as the MAC, and
 * both parts are encrypted. The configured sign-service type picks the stage or production client,
 * and the reply is decrypted and deserialized into TOut. Failures come out as the exception types
 * declared here.
 */
using System;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace SolraDex.Alyante.TSIDclient
{
    /// <summary>
    /// Carries the decrypted reply text when it could not be deserialized into the expected outcome
    /// type.
    /// </summary>
    public class UnknowXmlEntBusOutcomeExc : Exception
    {
        public UnknowXmlEntBusOutcomeExc(string unknowXmlOutcome) : base($"Response from TS Bus is of an unknow type: {unknowXmlOutcome}.")
        { }
    }

    public class EmptyXmlTsBusOutcomeExc : Exception
    {
        public EmptyXmlTsBusOutcomeExc() : base("Response from TSBus is empty.")
        { }
    }

    public class GenericTsBusSenderExc : Exception
    {
        public GenericTsBusSenderExc(Exception e) : base($"Exception sending message to enterprise bus.", e)
        { }
    }

    /// <summary>
    /// Both type arguments need parameterless constructors and are serialized or deserialized
    /// through Serializer&lt;T&gt;.
    /// </summary>
    public class TsBusMessageSender<Tbody, TOut> where Tbody : IMessageBody, new() where TOut : IMessageOutcome, new()
    {
        public static TOut Send(MessageHead head, Tbody body, string pwd)
        {
            try
            {
                string serializedHead = Serializer<MessageHead>.Serialize(head);

                string serializedBody = Serializer<Tbody>.Serialize(body);

                // The MAC covers only the plaintext serialized head plus pwd. The body is not
                // included, and pwd itself is not passed to SendMessage.
                string headWithPwd = serializedHead + pwd;

                string MACHeader = BusSecurityClass.GetMD5Hash(headWithPwd);

                Singleton<Log4netAdapter>.Instance.Debug("Sending HEAD+MAC: " + serializedHead + MACHeader);
                Singleton<Log4netAdapter>.Instance.Debug("Sending BODY: " + serializedBody);

                // Encryption happens after the MAC is computed, so the MAC matches the unencrypted
                // head.
                string gryptedHead = BusSecurityClass.Encrypt(serializedHead);
                string gryptedBody = BusSecurityClass.Encrypt(serializedBody);

                string encryptedResponse = null;

                // External and ExternalProduction share the production address. Any other value
                // skips both branches and leaves encryptedResponse null, which leads to
                // EmptyXmlTsBusOutcomeExc.
                if (Singleton<Env>.Instance.Configuration.SignServiceType == LicenceSignValidationType.InternalOnStage)
                {
                    Singleton<Log4netAdapter>.Instance.Debug($"Sending requesto to LicenceSignValidationType.InternalOnStage.");

                    EndpointAddress endpoint = HttpHelper.CreateHttpEndpoint(Singleton<Env>.Instance.Configuration.StageBusAddress);
                    var client = new TSSOnStageEnterpriseBusRef.TsInterfaceClient(HttpHelper.CreateBinding(endpoint), endpoint);

                    encryptedResponse = client.SendMessage(gryptedHead, gryptedBody, MACHeader);
                }
                else if (Singleton<Env>.Instance.Configuration.SignServiceType == LicenceSignValidationType.External || Singleton<Env>.Instance.Configuration.SignServiceType == LicenceSignValidationType.ExternalProduction)
                {
                    Singleton<Log4netAdapter>.Instance.Debug($"Sending requesto to LicenceSignValidationType.ExternalProduction.");

                    EndpointAddress endpoint = HttpHelper.CreateHttpEndpoint(Singleton<Env>.Instance.Configuration.ProductionBusAddress);
                    var client = new TSSProdEnterpriseBusRef.TsInterfaceClient(HttpHelper.CreateBinding(endpoint), endpoint);

                    encryptedResponse = client.SendMessage(gryptedHead, gryptedBody, MACHeader);
                }

                // A null reply and an empty reply are treated the same way.
                if (!String.IsNullOrEmpty(encryptedResponse))
                {
                    string serializedResponse = null;
                    Singleton<Log4netAdapter>.Instance.Debug("Encrypted response: " + encryptedResponse);

                    serializedResponse = BusSecurityClass.Decrypt(encryptedResponse);

                    Singleton<Log4netAdapter>.Instance.Debug("Decrypted response: " + serializedResponse);

                    TOut outcome = Serializer<TOut>.Deserialize(serializedResponse);

                    // A null result from deserialization counts as an unknown reply type, and the
                    // raw decrypted text goes into the exception message.
                    if (outcome == null)
                    {
                        Singleton<Log4netAdapter>.Instance.Error("Error deserializing response!");

                        throw new UnknowXmlEntBusOutcomeExc(serializedResponse);
                    }

                    return outcome;
                }
                else
                {
                    Singleton<Log4netAdapter>.Instance.Debug("Encrypted response is empty!");

                    throw new EmptyXmlTsBusOutcomeExc();
                }
            }
            catch (System.ServiceModel.EndpointNotFoundException xv)
            {
                // An unreachable endpoint keeps its own exception type, so callers can tell it
                // apart from the wrapped failures.
                throw xv;
            }
            catch (Exception e)
            {
                // This also catches the EmptyXmlTsBusOutcomeExc and UnknowXmlEntBusOutcomeExc
                // thrown above, so callers receive them as the InnerException of
                // GenericTsBusSenderExc.
                throw new GenericTsBusSenderExc(e);
            }
        }
    }
}
