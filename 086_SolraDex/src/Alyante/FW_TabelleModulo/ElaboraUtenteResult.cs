/*
 * Result contract that carries an integer result, a message list and a success flag, all
 * serialized with reference tracking.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Common.Messages;

    [DataContract(IsReference = true)]
    public class ElaboraUtenteResult
    {
        /// <summary>
        /// This and the MessageList and OperationSuccedeed properties carry DataMember, so they are serialized.
        /// </summary>
        [DataMember]
        public int Result { get; set; }

        private MessageList _messageList;

        private bool _operationSuccedeed;

        /// <summary>
        /// DataContractSerializer does not run constructors when deserializing, so this only sets
        /// Result when the object is built in code.
        /// </summary>
        public ElaboraUtenteResult(int id)
        {
            this.Result = id;
        }

        /// <summary>
        /// Read-only alias of Result; it is not serialized itself.
        /// </summary>
        public int Id => this.Result;

        [DataMember]
        public MessageList MessageList
        {
            get { return _messageList; }
            set { _messageList = value; }
        }

        [DataMember]
        public bool OperationSuccedeed
        {
            get { return _operationSuccedeed; }
            set { _operationSuccedeed = value; }
        }
    }
}
