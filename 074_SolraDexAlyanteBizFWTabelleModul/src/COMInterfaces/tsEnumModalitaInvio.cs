/*
 * Explicit values 0 to 3; ModalitaInvio on CLSFW_MAILSERVER uses this type.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public enum tsEnumModalitaInvio
    {
        tsManuale = 0,
        tsAutomatico = 1,
        tsSemiAuto = 2,
        tsListaDistribuzione = 3
    }
}
