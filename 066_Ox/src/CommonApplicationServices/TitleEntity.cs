using System;
using System.Text;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.Contracts;
using System.Resources;
using System.Globalization;

namespace Ox.CommonApplicationServices
{
    #region Enums

    #endregion Enums

    #region Entities

    /// <summary>
    /// Cette classe contient le code de la civilité d'un utilisateur.<br/>
    /// C'est l'entité utilisée comme paramètre d'entrée et de sortie de tous les <see cref="Service"/>s de type TitleService<br/>
    /// Le Data Transfert Objet du service RBS.User associé est : <see cref="TitleEntity"/>
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("Title")]
    public sealed class TitleEntity : Ox.Sys.OxObject, IEntity
    {
        /// <summary>
        /// Holds the culture-aware lookups into the SR resource set; every title string in this
        /// class comes from it.
        /// </summary>
        private ResourceManager resourceManager;

        /// <summary>
        /// Créer une nouveau TitleEntity.
        /// </summary>
       internal TitleEntity()
	    {
            // Built per instance, so each entity keeps its own manager over the SR resources of
            // this assembly.
            this.resourceManager = new ResourceManager("Ox.CommonApplicationServices.Ressources.SR", typeof(SR).Assembly);
	    }

       
        /// <summary>
        /// Retourne une chaine résultat en fonction de la langue souhaitée et du titleID passé.
        /// </summary>
        /// <param name="Language">la langue souhaitée</param>
        /// <param name="titleID">le code du Titre associé</param>
        /// <returns>une chaine correspondant au titre souhaité dans la langue souhaitée</returns>
        public string GetTitle(int? Language, byte? titleID)
        {

            // A missing language or code yields null rather than a default title.
            if (!Language.HasValue || !titleID.HasValue)
            {
                return null;
            }
            else
            {
                string resourceKey = null;
                // Only codes 1, 2 and 3 have a resource key; any other code leaves resourceKey null and
                // returns null before the language switch.
                switch (titleID)
                {
                    case 1:
                        resourceKey = "TitleMr";
                        break;
                    case 2:
                        resourceKey = "TitleMrs";
                        break;
                    case 3:
                        resourceKey = "TitleMs";
                        break;
                    default:
                        return resourceKey;
                }
                // Language 0 maps to French, 2 to Spanish, 4 to Italian; every other value,
                // including 1 and 3, falls back to English.
                switch (Language)
                {
                    case 0:
                        return this.resourceManager.GetString(resourceKey, new CultureInfo("fr"));
                    case 2:
                        return this.resourceManager.GetString(resourceKey, new CultureInfo("es"));
                    case 4:
                        return this.resourceManager.GetString(resourceKey, new CultureInfo("it"));
                    default:
                        return this.resourceManager.GetString(resourceKey, new CultureInfo("en"));
                }
            }
        }

        /// <summary>
        /// True when the given text equals the resource for this key in any of the four cultures,
        /// so a title matches whatever language it came in.
        /// </summary>
        private bool CheckTitle(string Title, string strResource)
        {
            // The comparison is exact and case-sensitive, so "mr" does not match "Mr".
            if(Title==this.resourceManager.GetString(strResource, new CultureInfo("fr")) ||
                Title==this.resourceManager.GetString(strResource, new CultureInfo("es"))||
                Title==this.resourceManager.GetString(strResource, new CultureInfo("it"))||
                Title==this.resourceManager.GetString(strResource, new CultureInfo("en")))
                return true;
            return false;
        }
        /// <summary>
        /// Retourne un titleID en fonction du titre passé en paramètre.
        /// </summary>
        /// <param name="Title">le titre dont on veut le code associé</param>
        /// <returns>le code correspondant au titre passé</returns>
        public byte GetTitleID(string Title)
        {
            // Zero is the result for null, empty or unrecognised titles, and GetTitle gives null
            // for it.
            byte title = 0;

            if (!Framework.Sys.Utils.STRUtils.IsNullOrEmpty(Title))
            {
                // Each title has three spellings (base key plus suffixes 1 and 2), checked in
                // every culture; Mr is tested first, so text shared by two keys resolves to the
                // lower code.
                if (this.CheckTitle(Title, "TitleMr") || this.CheckTitle(Title, "TitleMr1") || this.CheckTitle(Title, "TitleMr2"))
                    title = 1;
                else if (this.CheckTitle(Title, "TitleMrs") || this.CheckTitle(Title, "TitleMrs1") || this.CheckTitle(Title, "TitleMrs2"))
                    title = 2;
                else if (this.CheckTitle(Title, "TitleMs") || this.CheckTitle(Title, "TitleMs1") || this.CheckTitle(Title, "TitleMs2"))
                    title = 3;
            }
            return title;
        }

    }    
    #endregion Entities

}
