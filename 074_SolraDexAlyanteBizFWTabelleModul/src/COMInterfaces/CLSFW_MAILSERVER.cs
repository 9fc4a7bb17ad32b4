/*
 * Declares the contract through which managed code drives a mail component: sender and recipient
 * collections, subject, body and attachment settings, document reference fields, error state, and
 * the sending methods. It extends IDisposable, so each holder must dispose it. It also extends
 * CLSFW_MAILSERVEREvents, which brings in the BeforeSendMail event typed by the delegate declared
 * here. Sending is exposed two ways: through the properties plus InviaMail or InviaMailSMTP, and
 * through InviaMailDiretta, whose string parameters line up with the DestinatariA to MailOggetto
 * properties. Stato, Descrizione, tempPath and PercorsoInstallazione are read-only.
 */
using System;
using SolraDex.AlyCE.Interop;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    /// <summary>
    /// Standard sender-plus-arguments event signature, used by BeforeSendMail in
    /// CLSFW_MAILSERVEREvents.
    /// </summary>
    public delegate void BeforeSendMailEventHandler(object sender, BeforeSendMailEventArgs e);
    
    public interface CLSFW_MAILSERVER : IDisposable, CLSFW_MAILSERVEREvents
    {
        /// <summary>
        /// Senders appear both as the vCollMittenti collection and as the single vMittente, and the
        /// interface itself does not say which one a send uses.
        /// </summary>
        CollDestinatari vCollDestinatari { get; set; }
        CollMittenti vCollMittenti { get; set; }
        Mittente vMittente { get; set; }

        String vIndDestinatario { get; set; }
        String vNome { get; set; }
        String vDitta { get; set; }
        String vOggetto { get; set; }
        String vTestoMail { get; set; }
        String vMailAttachment { get; set; }
        Int16 vFlagCorpo { get; set; }
        String vCorpoMail { get; set; }
        IConnection ConnectionADO { get; set; }
        tsTipologiaAllegati vIndTipologiaAllegati { get; set; }
        Object vElencoAllegati { get; set; }
        tsEnum_ServizioMail SrvMailInstallato { get; set; }
        Boolean ReadReceipt { get; set; }

        Boolean FlgMsgPers { get; set; }
        String MsgPers { get; set; }
        Object DittaCorrente { get; set; }
        String INFO_TipoDoc { get; set; }
        String INFO_NumReg { get; set; }
        String INFO_NumDoc { get; set; }
        String INFO_SezDoc { get; set; }
        String INFO_RagSocCliFor { get; set; }

        String vSenderName { get; set; }
        String vSenderAddress { get; set; }
        Boolean vNotifyDelivery { get; set; }
        Boolean vNotifyRead { get; set; }
        Boolean vDisableNotifyDelivery { get; set; }
        Boolean vDisableNotifyRead { get; set; }

        Boolean silentMode { get; set; }

        Boolean IsInvioMailConParams { get; set; }
        String errDescription { get; set; }
        String errNumber { get; set; }

        /// <summary>
        /// Read-only tsEnum_ErroreMail result, where tsOK is 0 and tsProgramError is 99.
        /// </summary>
        tsEnum_ErroreMail Stato { get; }
        String ListaGuid { get; set; }
        Object Descrizione { get; }
        Boolean IsStampaDifferita { get; set; }
        
        tsEnumModalitaInvio ModalitaInvio { get; set; }
        Single MailParamTipo { get; set; }
        Mittente MailParamAccount { get; set; }
        Boolean MailParamReadRcpt { get; set; }
        Boolean MailParamDeliveryStatus { get; set; }
        String MailParamAllegatoUnico { get; set; }
        String MailParamCorpoUnico { get; set; }
        Boolean MailParamIsValoriValidi { get; set; }
        Boolean IsPec { get; set; }

        /// <summary>
        /// Destinatari "obbligatori" nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String DestinatariA { get; set; }

        /// <summary>
        /// Destinatari copia nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String DestinatariCC { get; set; }

        /// <summary>
        /// Destinatari copia nascosta nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String DestinatariCCn { get; set; }

        /// <summary>
        /// Allegati nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String Allegati { get; set; }

        /// <summary>
        /// Corpo della mail nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String MailCorpo { get; set; }

        /// <summary>
        /// Oggetto della mail nel caso di invio con il metodo InvioMailDiretta
        /// </summary>
        String MailOggetto { get; set; }

        String tempPath { get; }
        String PercorsoInstallazione { get; }
        /// <summary>
        /// Two initializers for the same register. The first identifies the user by the Utente and
        /// Gruppo strings, the Multiprofilo one by an Int32 IdUtente, and both take IDvoce, UObject
        /// and TitoloStampa.
        /// </summary>
        void InizializzaRegistroInvioMail(
            String IDvoce, String UObject, String Utente, String Gruppo, String TitoloStampa);
        void InizializzaRegistroInvioMailMultiprofilo(
            String IDvoce, String UObject, Int32 IdUtente, String TitoloStampa);
        void InviaMail();
        /// <summary>
        /// Tipo defaults to tsDestinatarioFaxAnagrafica, value 0; C# compiles optional defaults
        /// into each caller, so changing one here requires rebuilding the callers.
        /// </summary>
        void AvviaProceduraInvio(
            Object codice, tsTipologiaDestinatarioFAX Tipo = tsTipologiaDestinatarioFAX.tsDestinatarioFaxAnagrafica);
        void ReturnMailParameters();
        Object GetImpostazioni();

        DateTime DataValiditaCodiceDestinatario { get; set; }
        Boolean InvioSMTP { get; set; }
        /// <summary>
        /// prioritaAlta and mailNotifica default to false when omitted.
        /// </summary>
        Boolean InviaMailSMTP(String vOggetto, String vCorpo, Boolean prioritaAlta = false, Boolean mailNotifica = false);
        /// <summary>
        /// Unlike CollDestinatari.Add, which returns a Destinatario, this returns only a Boolean.
        /// </summary>
        Boolean AddDestinatario(String indMail, String descrDest);
        void AddAllegato(String FileName);
        Boolean CheckRegularMailAddress(String MailAdd);
        /// <summary>
        /// pIdMittente defaults to 0, and the other six parameters follow the same order as the
        /// DestinatariA, DestinatariCC, DestinatariCCn, MailOggetto, MailCorpo and Allegati
        /// properties.
        /// </summary>
        void InviaMailDiretta(
            String pDestA, String pDestCC, String pDestCCn, String pOggetto, String pCorpo, String pAllegati, Int16 pIdMittente = 0);
    }
}
