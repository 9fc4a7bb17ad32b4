using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
    /// <summary>
    /// Gestisce l'insieme delle bande associate alle colonne della griglia.
    /// </summary>
    [DataContract]
    public class BandCollection : IEnumerable<BaseBand>
    {
        /// <summary>
        /// Nome della banda di default.
        /// </summary>
        private const string DefaultBandName = "Informazioni";

        /// <summary>
        /// Lista delle bande
        /// </summary>
        [DataMember]
        List<BaseBand> BandeList { get; set; }

        /// <summary>
        /// Ultimo id assegnato alle bande
        /// </summary>
        [DataMember]
        int InternalCount { get; set; }

        /// <summary>
        /// Crea una nuova collezione di bande.
        /// </summary>
        public BandCollection()
        {
            BandeList = new List<BaseBand>();
        }

        /// <summary>
        /// Aggiunge una banda alla griglia.
        /// </summary>
        /// <param name="band">Banda da aggiungere.</param>
        /// <returns>Banda aggiunta.</returns>
        public BaseBand Add(BaseBand band)
        {
            if (band == null)
            {
                throw new ArgumentNullException("band");
            }

            BandeList.Add(band);

            // Ids come from a counter that only Clear resets, so they are unique inside the
            // collection but not equal to list positions.
            band.Id = ++InternalCount;
            return band;
        }

        /// <summary>
        /// Inserisce la banda in una specifica posizione
        /// </summary>
        /// <param name="position">Posizione dove inserire</param>
        /// <param name="band">Banda da inserire</param>
        /// <returns>Banda inserita</returns>
        public BaseBand Insert(int position, BaseBand band)
        {
            if (band == null)
            {
                throw new ArgumentNullException("band");
            }

            // Position is an index into the list and follows List.Insert range rules; the id is
            // still taken from the counter.
            BandeList.Insert(position, band);

            band.Id = ++InternalCount;
            return band;
        }

        /// <summary>
        /// Aggiunge un nuovo gruppo di colonne alla griglia o restituisce il gruppo se già esistente
        /// </summary>
        /// <param name="name">Nome della banda</param>
        /// <param name="bandTitle">Il tooltip della banda</param>
        /// <returns>La banda trovata nel caso in cui è di listesso nome oppure NEW</returns>
        public BaseBand Add(string name, string bandTitle)
        {
            // Names are unique through this overload: an existing band is returned unchanged and
            // its title is not updated.
            BaseBand band = GetBandByName(name);

            if (band != null)
            {
                return band;
            }

            band = new BaseBand(name, bandTitle, TMSGrid.Position.None, TMSGrid.TextAlign.Left);

            return Add(band);
        }

        /// <summary>
        /// Aggiunge il gruppo se non esiste oppure ritorna lo stesso gruppo 
        /// </summary>
        /// <param name="entityDescriptor">descrittore delle colonne</param>
        /// <returns>Ritorna la banda nuova o esistente del entity passata</returns>
        public BaseBand AddOrGet(IEntityDescriptor entityDescriptor)
        {
            // Without a descriptor or its descriptions, columns fall into the default band.
            if (entityDescriptor == null || entityDescriptor.Descriptions == null)
            {
                return GetDefaultBand();
            }

            var band = GetBandByName(entityDescriptor.EntityName);

            if (band != null)
            {
                return band;
            }

            return Add(entityDescriptor.EntityName, entityDescriptor.Descriptions.Description);
        }

        /// <summary>
        /// Ricerca e restituisce una banda in base al suo id. Null se non esiste.
        /// </summary>
        /// <param name="id">Id della banda</param>
        /// <returns>Banda trovata o null</returns>
        public BaseBand GetBandById(int id)
        {
            return BandeList.FirstOrDefault(band => band.Id == id);
        }

        /// <summary>
        /// Ricerca e restituisce una banda in base al suo nome, Null se non esiste.
        /// </summary>
        /// <param name="name">Nome della banda</param>
        /// <returns>Banda trovata o null</returns>
        public BaseBand GetBandByName(string name)
        {
            return BandeList.FirstOrDefault(band => band.Name == name);
        }

        /// <summary>
        /// Restituisce un oggetto che permette di scorrere la collezione.
        /// </summary>
        public IEnumerator<BaseBand> GetEnumerator()
        {
            return BandeList.GetEnumerator();
        }

        /// <summary>
        /// Restituisce una stringa con le informazioni delle bande
        /// </summary>
        public override string ToString()
        {
            return string.Format("Numero Bande: {0}", BandeList.Count);
        }

        /// <summary>
        /// Restituisce un enumeratore delle bande
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        /// <summary>
        /// Pulisce la collezzione delle bande
        /// </summary>
        public void Clear()
        {
            BandeList.Clear();
            InternalCount = 0;
        }

        /// <summary>
        /// Restituisce la band di default della griglia, creandola se la collezione è vuota
        /// </summary>
        /// <returns>Ritorna la banda default</returns>
        public BaseBand GetDefaultBand()
        {
            // On an empty collection the default band is created, so this never returns null.
            if (BandeList.Count == 0)
            {
                string bandTitle = FrameworkServices.MessageComposer.GetDescriptionFromCode(33434);
                Add(new BaseBand(DefaultBandName, bandTitle, TMSGrid.Position.None, TMSGrid.TextAlign.Left));
            }

            // Falls back to the first band when bands exist but none has the default name.
            return BandeList.FirstOrDefault(b => string.Equals(b.Name, DefaultBandName)) ?? BandeList.FirstOrDefault();
        }

        /// <summary>
        /// Restituisce il numero delle bande della griglia
        /// </summary>
        public int Count
        {
            get { return BandeList.Count; }
        }

        /// <summary>
        /// Restituisce una nuova enumerazione di tutti gli elementi della banda che soddisfano una condizione.
        /// </summary>
        /// <param name="func">Condizione che deve valutare la banda</param>
        public IEnumerable<BaseBand> Where(Func<BaseBand, bool> func)
        {
            return BandeList.Where(func);
        }

        /// <summary>
        /// Verifica se la collezzione contiene delle bande
        /// </summary>
        /// <returns>Ritorna vero se esistono delle bande</returns>
        public bool Any()
        {
            return BandeList.Any();
        }

        /// <summary>
        /// Ottiene una banda della collezzione
        /// </summary>
        public BaseBand this[int i]
        {
            get
            {
                // Index into the list, not band id; use GetBandById to look up by id.
                return BandeList[i];
            }
        }
    }
}
