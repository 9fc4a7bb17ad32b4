namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    // Contracts that files of the tree name in using aliases only; no member of theirs is called.

    public interface IAzienda
    {
    }

    public interface IGruppoPDC
    {
    }

    public interface IParametroMagazzino
    {
    }

    public interface IPosizioneDiScritturaContabile
    {
    }
}
