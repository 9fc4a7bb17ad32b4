namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Common.Messages;

    [DataContract(IsReference = true)]
    public class ElaboraUtenteResult
    {
        /// <summary>
        /// Neither this nor the other properties carry DataMember, so none of them are serialized.
        /// </summary>
        public int Result { get; set; }

        private MessageList _messageList;

        private bool _operationSuccedeed;

        /// <summary>
        /// The id is stored in Result; Id reads back the same value.
        /// </summary>
        public ElaboraUtenteResult(int id)
        {
            this.Result = id;
        }

        public int Id => this.Result;

        public MessageList MessageList
        {
            get { return _messageList; }
            set { _messageList = value; }
        }

        public bool OperationSuccedeed
        {
            get { return _operationSuccedeed; }
            set { _operationSuccedeed = value; }
        }
    }
}
