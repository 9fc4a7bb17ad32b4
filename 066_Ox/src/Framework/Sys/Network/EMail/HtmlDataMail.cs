using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Mail;
using System.Text;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Utils.Classes;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>Objet flux d'information de type HTML.</summary>
    public sealed class HtmlDataMail : FluxDataMail
    {
        #region Membres statiques

        /// <summary>
        /// Marker for a resource whose cid has not yet been written into the HTML.
        /// </summary>
        private const String cst_RessourceNonLie = "#ITCEMAIL#";

        /// <summary>Transforme une extension de fichier en type mime.</summary>
        /// <param name="in_Info">Information d'un fichier.</param>
        /// <returns>Le type mime.</returns>
        public static String ExtFileToMediaType(FileInfo in_Info)
        {
            return ExtFileToMediaType(in_Info.Name);
        }

        /// <summary>Transforme une extension de fichier en type mime.</summary>
        /// <param name="in_File">Nom du fichier avec extension.</param>
        /// <returns>Le type mime.</returns>
        public static String ExtFileToMediaType(String in_File)
        {
            // Upper-casing makes the match case-insensitive, e.g. "logo.png" matches ".PNG".
            String nomfic = STRUtils.UpperCase(Path.GetExtension(in_File));

            // Unknown extensions, including ".JPEG" and ".TIF", give an empty type.
            String lResult = "";

            switch (nomfic)
            {
                case ".TIFF":
                    lResult = "image/tiff";
                    break;
                case ".JPG":
                    lResult = "image/jpeg";
                    break;
                case ".PNG":
                    lResult = "image/png";
                    break;
                case ".GIF":
                    lResult = "image/gif";
                    break;
                case ".HTML":
                case ".HTM":
                    lResult = "text/html";
                    break;
                case ".TXT":
                    lResult = "text/plain";
                    break;
                case ".RTF":
                    lResult = "text/richtext";
                    break;
                case ".XML":
                    lResult = "text/xml";
                    break;
                case ".PDF":
                    lResult = "application/pdf";
                    break;
            }

            return lResult;
        }

        #endregion

        #region constructeurs
        /// <summary>Constrcuteur par défaut.</summary>
        public HtmlDataMail()
        {
        }

        /// <summary>Constructeur avec paramètres.</summary>
        /// <param name="in_Encoding">Encoding par défaut pour les informations du flux.</param>
        public HtmlDataMail(Encoding in_Encoding)
            : base(in_Encoding)
        {
        }

        /// <summary>Constructeur avec paramètres.</summary>
        /// <param name="in_Flux">Flux d'information HTML.</param>
        public HtmlDataMail(Stream in_Flux)
            : this(in_Flux, FluxDataMail.Defaut)
        {
        }

        /// <summary>Constructeur avec paramètres.</summary>
        /// <param name="in_FileName">Chemin du fichier HTML.</param>
        public HtmlDataMail(String in_FileName)
            : this(in_FileName, FluxDataMail.Defaut)
        {
        }

        /// <summary>Constructeur avec paramètres.</summary>
        /// <param name="in_FileName">Chemin du fichier HTML.</param>
        /// <param name="in_Encoding">Encoding par défaut pour les informations du flux.</param>
        public HtmlDataMail(String in_FileName, Encoding in_Encoding)
            : base(in_Encoding)
        {
            // Reads the whole file at once with the given encoding.
            _Text = File.ReadAllText(in_FileName, in_Encoding);
        }

        /// <summary>Constructeur avec paramètres.</summary>
        /// <param name="in_Flux">Flux d'information HTML.</param>
        /// <param name="in_Encoding">Encoding par défaut pour les informations du flux.</param>
        public HtmlDataMail(Stream in_Flux, Encoding in_Encoding)
            : base(in_Encoding)
        {
            // Disposing the reader also closes the stream passed in.
            StreamReader SR = new StreamReader(in_Flux, in_Encoding);
            _Text = SR.ReadToEnd();
            SR.Dispose();
        }

        #endregion

        #region redéfinition

        /// <summary>Contenu HTML</summary>
        public override string Text
        {
            get
            {
                return _Text;
            }
            set
            {
                // A new text loses earlier cid links, so every resource is marked unlinked to be
                // rewritten at the next build.
                if (_Text != value)
                {
                    ClearContentId();
                }

                _Text = value;
            }
        }

        private void ClearContentId()
        {
            // Throws NullReferenceException if the text is set before _Ressources is initialised;
            // field initialisers run first, so the constructors are not affected.
            foreach (var item in _Ressources)
            {
                item.Value.ContentId = cst_RessourceNonLie;
            }
        }

        /// <summary>Type mile du flux.</summary>
        public override string MediaType
        {
            get { return "text/html"; }
        }

        private void ConvertToEmbedResource(ref String in_FluxHTML, String in_File, LinkedResource in_Ressource)
        {
            String lDir = Path.GetDirectoryName(in_File);
            String lName = Path.GetFileNameWithoutExtension(in_File);
            // The cid is built from the relative key "folder/name", e.g. "img/logo.png" gives
            // "img_logo".
            String lCIDContente = String.Format("{0}_{1}", lDir, lName);
            // Replaces each occurrence of the key in the HTML with "cid:img_logo", so the HTML
            // must reference resources as "folder/file".
            in_FluxHTML = STRUtils.StringReplace(in_FluxHTML, in_File, String.Format("cid:{0}", lCIDContente), TTypeReplace.tr_None);
            in_Ressource.ContentId = lCIDContente;
        }

        /// <summary>Méthide de création d'un flux</summary>
        /// <returns>La vue du message avec ses ressources liées.</returns>
        public override AlternateView BuildAlternateView()
        {
            foreach (var item in _Ressources)
            {
                // Only unlinked resources are rewritten, so later builds do not replace an
                // already-converted reference again.
                if (item.Value.ContentId == cst_RessourceNonLie)
                {
                    ConvertToEmbedResource(ref _Text, item.Key, item.Value);
                }
            }
            AlternateView lresult = base.BuildAlternateView();
            foreach (var item in _Ressources)
            {
                // The same LinkedResource objects go into each view, so they end up disposed with
                // the first message that is disposed.
                lresult.LinkedResources.Add(item.Value);
            }
            return lresult;
        }
        #endregion

        #region agregation de contenu

        public override void SetBodyMessage(MailMessage in_Message)
        {
            base.SetBodyMessage(in_Message);
            // Set after the base call so the message is marked HTML.
            in_Message.IsBodyHtml = true;
        }

        /// <summary>Méthode permettant d'effacer toutes les ressources présentes.</summary>
        public void Clear()
        {
            // Removed resources are not disposed here.
            _Ressources.Clear();
        }

        /// <summary>
        /// Méthode permettan d'applique tout les fichiers ressources d'un répertoire.
        /// </summary>
        public void AddRessourceDir(String in_Dir)
        {
            String[] resall = Directory.GetFiles(in_Dir);

            foreach (String e in resall)
            {
                // An unknown extension gives an empty media type.
                AddRessourceFile(e, ExtFileToMediaType(e));
            }
        }

        /// <summary>
        /// Méthode permettan d'ajouter un fichier ressource au document.
        /// </summary>
        /// <param name="inFileName">Chemin du fichier à ajouter.</param>
        public void AddRessourceTIFF(String inFileName)
        {
            AddRessourceFile(inFileName, "image/tiff");
        }

        /// <summary>
        /// Méthode permettan d'ajouter un fichier ressource au document.
        /// </summary>
        /// <param name="inFileName">Chemin du fichier à ajouter.</param>
        public void AddRessourceJPG(String inFileName)
        {
            AddRessourceFile(inFileName, "image/jpeg");
        }

        /// <summary>
        /// Méthode permettan d'ajouter un fichier ressource au document.
        /// </summary>
        /// <param name="inFileName">Chemin du fichier à ajouter.</param>
        public void AddRessourceGIF(String inFileName)
        {
            AddRessourceFile(inFileName, "image/gif");
        }

        /// <summary>
        /// Méthode permettan d'ajouter un fichier ressource au document.
        /// </summary>
        /// <param name="inFileName">Chemin du fichier à ajouter.</param>
        /// <param name="in_MediaType">Type mime du fichier à ajouter.</param>
        public void AddRessourceFile(String inFileName, String in_MediaType)
        {
            LinkedResource lr = new LinkedResource(inFileName, in_MediaType);
            lr.ContentId = cst_RessourceNonLie;

            FileInfo infofile = new FileInfo(inFileName);

            // Key is "folder/name"; a second file with the same folder and name throws
            // ArgumentException from Dictionary.Add.
            _Ressources.Add(infofile.Directory.Name + "/" + infofile.Name, lr);
        }
        #endregion

        private Dictionary<String, LinkedResource> _Ressources = new Dictionary<String, LinkedResource>();
        private String _Text;

    }
}
