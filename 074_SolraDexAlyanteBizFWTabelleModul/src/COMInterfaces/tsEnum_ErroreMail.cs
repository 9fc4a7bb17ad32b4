/*
 * Values are explicit, so tsProgramError stays 99 and adding members renumbers nothing.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public enum tsEnum_ErroreMail
    {
        tsOK = 0,
        tsParametriNonValidi = 1,
        tsErroreInvioMail = 2,
        tsInvioNonImpostato = 3,
        tsProgramError = 99
    }
}
