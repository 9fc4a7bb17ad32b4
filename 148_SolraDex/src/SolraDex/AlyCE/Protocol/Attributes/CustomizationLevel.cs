namespace SolraDex.AlyCE.Protocol.Attributes
{
    /// <summary>
    /// Who defined a metadata item (a saved query, a component): the product, a partner or the
    /// user. Stored as a byte; 0 is the product's own.
    /// </summary>
    public static class CustomizationLevel
    {
        public const byte PartnerDefined = 1;
        public const byte UserDefined = 2;
    }
}
