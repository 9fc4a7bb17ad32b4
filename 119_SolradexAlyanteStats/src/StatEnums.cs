/*
 * Numeric identifiers for sender kinds, counters and modes.
 */
namespace Solradex.Alyante.Stats
{
    public enum SenderType
    {
        Alyante = 0,
        Esatto = 1,
        E = 2
    }

    /// <summary>
    /// The explicit values are the numbers counters are known by; renumbering changes the ids they
    /// carry.
    /// </summary>
    public enum CounterId
    {
        NumeroClienti = 21,
        NumeroFornitori = 22,
        NumeroOrdiniCliente = 23,
        NumeroOrdiniFornitori = 24,
        NumeroFattureEmesse = 25,
        NumeroFattureRicevute = 26,
        NumeroMovimentiMagazzino = 27,
        NumeroRegistrazioniPrimaNota = 28
    }

    public enum ECompanyCounterId
    {
        CaseSensitiveParts = 2001,
        PartConfigurations = 2002,
        EmailAdressees = 2003,
        CustomerSupplierSubAccounts = 2004,
        Accountings = 2005,
        AdvancePayments = 2006,
        ItemsOnGenericAccounts = 2007,
        WhareHouseDocsWithStateFlow = 2008,
        OrdersWithStateFlow = 2009,
        ActiveOutwork = 2010
    }

    /// <summary>
    /// Same rule as the other counter enums: each member's number is its id.
    /// </summary>
    public enum EIstanceCounterId
    {
        ConfiguredFreeFields = 9101,
        AccountSituationCEE = 9102,
        VATFileComunication = 9103,
        VATSettlement = 9104
    }

    public enum IstanceCounterId
    {
        NumeroAziende = 9001,
        NumeroUtenti = 9002,
        Personalizzazioni = 9003
    }

    /// <summary>
    /// SendMode and MenuMode have implicit values that start at 0 in declaration order, so
    /// reordering members changes their numbers.
    /// </summary>
    public enum SendMode
    {
        Merge,
        Reset
    }

    public enum MenuMode
    {
        Reset,
        Add
    }
}
