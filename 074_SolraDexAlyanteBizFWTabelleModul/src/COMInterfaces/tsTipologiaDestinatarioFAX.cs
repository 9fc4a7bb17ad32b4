/*
 * Twelve members numbered implicitly 0 to 11 from tsDestinatarioFaxAnagrafica, so inserting one
 * shifts all later values; AvviaProceduraInvio uses 0 as its default.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public enum tsTipologiaDestinatarioFAX
    {
        tsDestinatarioFaxAnagrafica = 0,
        tsDestinatarioFaxCliente,
        tsDestinatarioFaxFornitore,
        tsDestinatarioFaxDitta,
        tsDestinatarioFaxAgente,
        tsDestinatarioFaxVettore,
        tsDestinatarioFaxSpedizioniere,
        tsDestinatarioFaxMittente,
        tsDestinatarioFaxIntermediarioTel,
        tsDestinatarioFaxNumero,
        tsDestinatarioFaxContatto,
        tsDestinatarioFaxDestinatario
    }
}
