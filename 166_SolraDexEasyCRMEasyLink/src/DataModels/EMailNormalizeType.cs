namespace SolraDex.EasyCRM.EasyLink.DataModels
{
    /// <summary>
    /// E-mail address kinds. Custom is 0, so an unset value reads as Custom.
    /// </summary>
    public enum EMailNormalizeType
    {
        /// <summary>
        /// Formato custom visibile esclusivamente ai sistemi di Easy-CRM
        /// </summary>
        Custom = 0,
        /// <summary>
        /// lista di distribuzione 'mailing list'
        /// </summary>
        MailingList = 1,
        /// <summary>
        /// Indirizzo/casella di posta sul quale inviare le fatture
        /// </summary>
        Invoice = 2,
        /// <summary>
        /// Posta certificata (PEC)
        /// </summary>
        Certified = 3,
        /// <summary>
        /// Caselle su cui è abilitato l'invio da ticket di assistenza
        /// </summary>
        Ticket = 4,
        /// <summary>
        /// Lista di distribuzione dinamica relativa a un contatto o a una azienda, in base ai comportamenti del contatto e dei colleghi di mansione
        /// </summary>
        Group = 5
    }
}
