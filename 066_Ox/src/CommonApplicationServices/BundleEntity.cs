using System;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using System.Collections.Generic;
using Ox.Sys.ModelException;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implementation de l'interface IBundleEntity
    /// </summary>
    [Serializable]
    [ServiceValidator(typeof(BundleValidator))]
    [XmlRoot("Bundle")]
    public class BundleEntity : ValnetiaEntity, IBundleEntity
    {
        #region Constructeurs
        /// <summary>
        /// Constructeur interne protected (non accessible hors de assembly)
        /// </summary>
        internal BundleEntity()
        {
            // The list is created before anything else so that every member can use it without a
            // null check; it stays non-null until ExpliciteDispose.
            this._BundledItems = new PRISATROInterfaceList<BundledItemEntity, IBundledItemEntity>();
        }
        /// <summary>
        /// AddRange
        /// </summary>
        protected virtual void AddRange(System.Collections.Generic.IEnumerable<IBundledItemEntity> items, bool disposeSource, bool clone)
        {
            // Any call with clone set to true throws, so the non-extracting constructor always
            // fails.
            if (clone)
            {
                throw new OxNotImplementedException("Clone not implemented");
            }

            _BundledItems.AddRangeIT(items);
        }
        /// <summary>
        /// Constructeur public avec arguments  
        /// </summary>
        /// <param name="entity">Entity à cloner</param>
        public BundleEntity(IBundleEntity entity, bool extract)
        {
            _BundledItems = new PRISATROInterfaceList<BundledItemEntity, IBundledItemEntity>();
            this.OxId = entity.OxId;

            if (extract)
            {
                this.AddRange(entity.ToArray(), false, false);
                // Clear(false) leaves the items alive; disposing them here would break the copies
                // just added.
                entity.Clear(false);
            }
            else
            {
                // This path passes clone as true, which throws in AddRange, so only extract set to
                // true builds a bundle.
                this.AddRange(entity.ToArray(), false, true);
            }           
        }
        #endregion Constructeurs

        #region Dispose
        protected override void ExpliciteDispose()
        {
            try
            {                
                // After this the list is null, and any later call on the bundle throws a
                // NullReferenceException.
                _BundledItems.Dispose();
                _BundledItems = null;
            }
            finally
            {
                // The base dispose runs in finally, so it still happens when disposing the list
                // throws.
                base.ExpliciteDispose();
            }
        }
        #endregion Dispose

        #region Membres publics : IBundleEntity

        /// <summary>
        /// Retourne les elements du bundle
        /// </summary>
        [XmlElement("BundledItem")]
        public virtual BundledItemEntity[] BundledItems
        {
            get
            {
                return _BundledItems.ToArray();
            }
            set
            {
                // The setter disposes the previous items (Clear(true)) before replacing them, so
                // items read earlier through the getter must not be used after a set.
                _BundledItems.Clear(true);
                _BundledItems.AddRange(value);
            }           
        }

        IBundledItemEntity[] IBundleEntity.BundledItems
        {
            get
            {
                return _BundledItems.ToArrayIT();
            }

            set
            {
                _BundledItems.Clear(true);
                _BundledItems.AddRangeIT(value);
            }
        }

        /// <summary>
        /// Ajoute un element au bundle
        /// </summary>
        /// <param name="BundledItemEntity">Element à ajouter</param>
        public void Add(IBundledItemEntity BundledItemEntity)
        {
            _BundledItems.Add(BundledItemEntity);
        }
        /// <summary>
        /// Vide le bundle sans détruire les items
        /// </summary>
        public void Clear()
        {
            _BundledItems.Clear();
        }
        /// <summary>
        /// Bundle vide?
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                return _BundledItems.IsEmpty;
            }
        }
        /// <summary>
        /// Extrait les items de la collection
        /// </summary>
        public BundledItemEntity[] Extract()
        {
            return _BundledItems.Extract();
        }

        /// <summary>
        /// Extrait les items de la collection
        /// </summary>
        public IBundledItemEntity[] ExtractIT()
        {
            return _BundledItems.ExtractIT();
        }

        /// <summary>
        /// Extrait un items de la collections
        /// </summary>
        public bool Extract(IBundledItemEntity item)
        {
            return _BundledItems.ExtractIT(item);
        }

        /// <summary>
        /// Vide le bundle  et détruit les items si disposeAll == true
        /// </summary>
        public void Clear(bool disposeAll)
        {
            _BundledItems.Clear(disposeAll);

        }
        /// <summary>
        /// Retourne la liste des élements du bundle sous la forme d'un tableau
        /// </summary>
        public IBundledItemEntity[] ToArray()
        {
            return _BundledItems.ToArrayIT();            
        }
        #endregion Membres publics : IBundleEntity

        #region Membres publics : IITCMethodList

        /// <summary>
        /// Retourne l'objet utilisé pour la synchronistation de cette instance
        /// </summary>
        public object SyncRoot
        {
            get
            {
                return this;
            }
        }
        /// <summary>
        /// Retourne un boolean indiquant si cette collection (this) est synchronisée (c'est à dire si les accès (lecture/écriture) sont protégés)
        /// </summary>
        public bool IsSynchronized
        {
            get
            {
                return false;
            }
        }


        #endregion  Membres publics : IITCMethodList

        #region Membres publics : ICollection

        /// <summary>
        /// Retourne le nombre d'éléments de cette collection.
        /// </summary>
        public int Count
        {
            get
            {
                return _BundledItems.Count;
            }
        }

        /// <summary>
        /// Retourne true si pas d'Item.
        /// </summary>
        public bool NoItemsFound()
        {
            // A bundle holding exactly one item with neither an OxId nor an ItemSKU counts as
            // having no items; an empty bundle returns false.
            if (_BundledItems.Count == 1)
            {
                if (_BundledItems[0].ProductId.OxId == null && STRUtils.IsNullOrEmpty(_BundledItems[0].ProductId.ItemSKU))
                {
                    return true;
                }
            }

            return false;
        }

        #endregion  Membres publics : ICollection

        #region Membre privés
        private PRISATROInterfaceList<BundledItemEntity, IBundledItemEntity> _BundledItems;
        #endregion Membre privés

        #region IBundleEntity Membres

        /// <summary>
        /// Unlike the protected overload, this adds the items directly with no clone check.
        /// </summary>
        public void AddRange(IBundledItemEntity[] BundledItems)
        {
            _BundledItems.AddRangeIT(BundledItems);
        }

        #endregion
    }
}
