using System;
using System.Net.Mail;
using Ox.Framework.Sys.Config;

#pragma warning disable 1591 // Désactiver : max_deprecat XML comments

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Configuration section that ties the default SMTP client, the named clients and the e-mail
    /// templates to one controller type.
    /// </summary>
    public interface IITCManagerSmtpClientSection : IITCConfigurationSection
    {
        /// <summary>
        /// The controller type is kept apart from its instance, so the section can name which type
        /// builds Controler.
        /// </summary>
        Type TypeOfControler { get;}

        IITCControlerManagerSmtpClient Controler { get; }
        /// <summary>
        /// Si est défini
        /// </summary>
        bool Enabled { get; }

        /// <summary>
        /// Retourne la configuration par défaut
        /// </summary>
        IITCManagerSmtpClient DefaultSmtpClient { get;set; }

        /// <summary>
        /// Collection des email
        /// </summary>
       IITCEMailElementCollection EMails { get; }

        /// <summary>
        /// Collections des managers
        /// </summary>
        IITCManagerSmtpElementollection ManagerSmtpClient { get; }

    }
}
