namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// How the document archive assigns protocol numbers (DMSConfiguration.ModalitaProtocollo):
    /// WinSed lets the user type the protocol in the archiving control.
    /// </summary>
    public enum EnumDmsProtocollo
    {
        WinSed = 1
    }
}
