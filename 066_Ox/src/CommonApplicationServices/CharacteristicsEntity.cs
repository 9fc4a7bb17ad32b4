using System;
using System.Xml.Serialization;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Implémentation de l'interface ICharacteristicsEntity
    /// </summary>
    [Serializable]
    [XmlRoot("Characteristics")]
    [ServiceValidator(typeof(CharacteristicsValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class CharacteristicsEntity : ValnetiaEntity, ICharacteristicsEntity
    {
        #region Constructeurs
        /// <summary>
        /// Constructeur interne protected (non accessible hors de assembly)
        /// </summary>
        internal CharacteristicsEntity()
            
        {
            // Created in the constructor so members can rely on a non-null list until dispose.
            this._Characteristics = new PRISATROInterfaceList<CharacteristicEntity, ICharacteristicEntity>();
        }
        /// <summary>
        /// AddRange
        /// </summary>
        protected virtual void AddRange(System.Collections.Generic.IEnumerable<ICharacteristicEntity> items, Boolean disposeSource, Boolean clone)
        {
            // Cloning always throws, so only the extracting constructor path works.
            if (clone)
            {
                throw new Ox.Sys.ModelException.OxNotImplementedException("Clone not implemented");
            }
            
            this._Characteristics.AddRangeIT(items);
        }
        /// <summary>
        /// Constructeur public avec arguments  
        /// </summary>
        /// <param name="entity">Entity à cloner</param>
        public CharacteristicsEntity(ICharacteristicsEntity entity, Boolean extract)
            : base(entity)
        {
            this._Characteristics = new PRISATROInterfaceList<CharacteristicEntity, ICharacteristicEntity>();
            this.ItemSKU = entity.ItemSKU;

            if (extract)
            {
                this.AddRange(entity.ToArray(), false, false);
                // Clear(false) keeps the moved items alive, because this instance now holds them.
                entity.Clear(false);
            }
            else
            {
                // clone is true here, so this call always throws OxNotImplementedException.
                this.AddRange(entity.ToArray(), false, true);
            }
        }

        #endregion Constructeurs

        #region Dispose
        /// <summary>
        /// Libération
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {              
                // After dispose the list is null, and later use of the collection throws.
                this._Characteristics.Dispose();
                this._Characteristics = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion Dispose

        #region Membres publics

        public String ItemSKU
        {
            get;set;
        }
        ///<summary>
        ///Retourne ou affecte les caractéristiques du produit
        ///</summary>
        [XmlElement("Characteristic")]
        public virtual CharacteristicEntity[] Characteristics
        {
            get
            {
                return this._Characteristics.ToArray();
            }

            set
            {
                // The setter disposes the existing characteristics before it adds the new ones.
                this._Characteristics.Clear(true);
                this._Characteristics.AddRange(value);
            }
        }
        ICharacteristicEntity[] ICharacteristicsEntity.Characteristics
        {
            get
            {
                return this._Characteristics.ToArrayIT();
            }

            set
            {
                this._Characteristics.Clear(true);
                this._Characteristics.AddRangeIT(value);
            }
        }

        /// <summary>
        /// Ajoute un caracteristique de produit
        /// </summary>
        public void Add(ICharacteristicEntity characteristicEntity)
        {
            _Characteristics.Add(characteristicEntity);
        }
        /// <summary>
        /// Vide la collection sans détruire les items
        /// </summary>
        public void Clear()
        {
            _Characteristics.Clear();
        }

        /// <summary>
        /// vide?
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                return _Characteristics.IsEmpty;
            }
        }

        /// <summary>
        /// Extrait les items de la collection
        /// </summary>
        public CharacteristicEntity[] Extract()
        {
            return _Characteristics.Extract();
        }

        /// <summary>
        /// Extrait les items de la collection
        /// </summary>
        public ICharacteristicEntity[] ExtractIT()
        {
            return _Characteristics.ExtractIT();
        }

        /// <summary>
        /// Extrait un items de la collections
        /// </summary>
        public bool Extract(ICharacteristicEntity item)
        {
            return _Characteristics.ExtractIT(item);
        }

        /// <summary>
        /// Vide la collection en detruisant les items si disposeAll == true
        /// </summary>
        public void Clear(bool disposeAll)
        {
            _Characteristics.Clear(disposeAll);
        }

        /// <summary>
        /// Converti en tableau
        /// </summary>
        public ICharacteristicEntity[] ToArray()
        {
            return _Characteristics.ToArrayIT();
        }

        #endregion Membres publics

        #region Membres privés
        private PRISATROInterfaceList<CharacteristicEntity, ICharacteristicEntity> _Characteristics;
        #endregion Membres privés

        #region IITCMethodList<ICharacteristicEntity> Members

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


        #endregion

        #region ICollection Members

        /// <summary>
        /// Retourne le nombre d'éléments de cette collection.
        /// </summary>
        public int Count
        {
            get
            {
                return this._Characteristics.Count;
            }
        }

        #endregion
    }
}
