/*
 * Sends mail through the system's mail handler by building a mailto URI and opening it with the
 * shell. Four command objects each turn one argument into a URI piece. SendTo asks each for its
 * piece, joins them into the query part, and wraps the shell result in an error definition.
 */
using System;
using System.Collections.Generic;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Le controleur d'application MAPI.
    /// </summary>
    internal sealed class DefaultMAPIProvider : IMAPIProvider
    {
        /// <summary>
        /// Query keys are the command names exactly as written, so a subject and a body produce
        /// "Subject=..." and "body=...".
        /// </summary>
        IMAPICommand _Subject = new MAPICommandStd("Subject", 255, true);
        IMAPICommand _Body = new MAPICommandStd("body", 255, true);
        IMAPICommand _MailTo = new MAPICommanMailto();
        IMAPICommand _Attach = new MAPICommandAttach();

        public IMAPICommand Attach
        {
            get { return _Attach; }
        }

        public IMAPICommand MailTo
        {
            get { return _MailTo; }
        }

        public IMAPICommand Subject
        {
            get { return _Subject; }
        }

        public IMAPICommand Body
        {
            get { return _Body; }
        }

        public IMAPICommand[] GetCommandId
        {
            get { throw new PRISATRONotImplementedException(); }
        }

        /// <summary>Méthode permettant d'envoyer un email.</summary>
        /// <param name="mailto">Destinataire(s).</param>
        /// <param name="subject">Sujet du message.</param>
        /// <param name="body">Message.</param>
        /// <param name="attach">Attachements.</param>
        public IITCDefinitionError SendTo(String mailto, String subject, String body, String attach)
        {         

            // Gives a bare "mailto:" for an empty recipient, otherwise "mailto:" plus the checked
            // address; the other three commands give null when their value is empty.
            String mail = MailTo.GetValue(mailto);
            String[] datas = new List<string>() { Subject.GetValue(subject), Body.GetValue(body), Attach.GetValue(attach) }.ToArray();
            String cmdarguments = STRUtils.TrimSpe(STRUtils.ArrayStringToString(datas, "&"), "&");
            // The recipient piece and the joined arguments are separated by "?" before the whole
            // string goes to the shell opener.
            return new PRISATRODefinitionError(ShellCmdUtils.ExecuteOpenFile(mail + "?" + cmdarguments, null));
        }
    }
}
