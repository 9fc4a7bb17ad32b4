namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// The kind of document relation that the first part of an edit path names, from STD_EVENTS
    /// to POR_OPEN.
    /// </summary>
    public enum TypeOfDocumentRelationEnum
    {
        STD_EVENTS = 0,
        POR_EVENTS = 1,
        DYN_CONDITION = 2,
        POR_OPEN = 3
    }

    /// <summary>
    /// The point of a standard document event that the second part of an edit path names.
    /// </summary>
    public enum PunctOfDocRelationEnum
    {
        CREATION = 0,
        AUTO_SAVE = 1
    }

    /// <summary>
    /// The point of an ordinary (POR) event that the second part of an edit path names.
    /// </summary>
    public enum PunctOrdinaryRelationEnum
    {
        CREATION = 0,
        CREDIT_NOTE = 1
    }

    /// <summary>
    /// The two values a flag column holds.
    /// </summary>
    public enum FlagValue
    {
        False = 0,
        True = 1
    }
}
