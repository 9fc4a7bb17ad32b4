/*
 * Wraps numeric message codes in a reference type with named static instances, converting
 * implicitly to and from long. Code that needs the number, or needs to compare two codes by value,
 * relies on the conversion to long, because the class does not override equality and == between
 * two instances compares references.
 */
namespace SolraDex.AlyCE.UI.Common.Messages
{
    public class MessageCodesUI
    {
        /// <summary>
        /// Each initializer goes through the implicit conversion from long, creating one shared
        /// instance per name.
        /// </summary>
        public static readonly MessageCodesUI Unknown = 25207L;
        public static readonly MessageCodesUI OperationFailed = 42144L;
        public static readonly MessageCodesUI NotImplemented = 27765L;

        public static readonly MessageCodesUI Warning = 7757L;
        public static readonly MessageCodesUI Info = 33434L;
        public static readonly MessageCodesUI Error = 25062L;

        public static readonly MessageCodesUI InvalidComponentsState = 84220L;
        public static readonly MessageCodesUI NonExistentRecord = 84221L;
        public static readonly MessageCodesUI ConcurrencyDeletedRecord = 84222L;
        public static readonly MessageCodesUI ConcurrencyWantToReload = 84223L;
        public static readonly MessageCodesUI DiscardEntityChanges = 84224L;
        public static readonly MessageCodesUI ConfirmDeletion = 14762L;
        public static readonly MessageCodesUI NewEntity = 41733L;
        public static readonly MessageCodesUI PercentageExcess = 84225L;

        public static readonly MessageCodesUI CantDeleteUsers = 39945L;
        public static readonly MessageCodesUI UserAlreadyExists = 34811L;

        public static readonly MessageCodesUI Test = 56152L;

        public static readonly MessageCodesUI Msg1 = 37257L;
        public static readonly MessageCodesUI Msg2 = 37258L;

        public static readonly MessageCodesUI NotSelectedAddress = 39005L;

        public static readonly MessageCodesUI ElaborazioneInCorso = 24138L;
        public static readonly MessageCodesUI Stampa = 3484L;
        public static readonly MessageCodesUI Esporta = 2859L;
        public static readonly MessageCodesUI Registra = 3317L;
        public static readonly MessageCodesUI Annulla = 2481L;
        public static readonly MessageCodesUI Elimina = 2825L;
        public static readonly MessageCodesUI Nuovo = 3158L;
        public static readonly MessageCodesUI Indietro = 3012L;
        public static readonly MessageCodesUI Filtri = 2892L;
        public static readonly MessageCodesUI Configurazione = 2653L;
        public static readonly MessageCodesUI Modifica = 3118L;
        public static readonly MessageCodesUI Hypermedia = 29619L;
        public static readonly MessageCodesUI Office = 58541L;

        public static readonly MessageCodesUI AttributiEstesiAggiuntiAutomaticamente = 85821L;

        #region Protected

        /// <summary>
        /// Leaves Value at 0.
        /// </summary>
        protected MessageCodesUI()
        {
        }

        public MessageCodesUI(long value)
        {
            Value = value;
        }
        #endregion

        #region Properties

        public long Value { get; private set; }

        #endregion

        #region Input Output Parameters

        /// <summary>
        /// Throws NullReferenceException when given a null instance, because it reads Value
        /// directly.
        /// </summary>
        public static implicit operator long(MessageCodesUI value)
        {
            return value.Value;
        }

        /// <summary>
        /// Creates a new instance on every conversion, so a converted value is never the same
        /// reference as the matching static field.
        /// </summary>
        public static implicit operator MessageCodesUI(long value)
        {
            return new MessageCodesUI(value);
        }
        #endregion
    }
}
