namespace SolraDex.AlyCE.Shared.Contracts
{
    // Names that files of the tree use in using aliases only; no member of theirs is called.

    public interface IDomainDataInfoService
    {
    }

    public static class DomainMessageKeys
    {
    }
}
