/*
 * Declares serializable collection classes for seven entity types, each deriving from
 * EntityCollection<T>, and each paired with a validations class that holds no rules. Every
 * collection offers three ways to be built: empty, from an existing List<T>, or from a BaseEntity
 * that is handed to the base as IEntity. AttributiEstesiRangeLinguaCOSet adds one more constructor
 * that takes an AttributiEstesiRangeCO. It is also the only collection that overrides
 * AttachEntity, which points each item's Parent at the collection's parent entity when that parent
 * is an AttributiEstesiRangeCO.
 */
namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// The DataContract attribute makes the type serializable by DataContractSerializer, so the
    /// element type and any added data members must stay serializable too.
    /// </summary>
    [DataContract]
    public class AttributiEstesiRangeLinguaCOSet : EntityCollection<AttributiEstesiRangeLinguaCO>
    {
        /// <summary>
        /// An empty collection with no owning entity, so AttachEntity finds no
        /// AttributiEstesiRangeCO parent and leaves items unchanged.
        /// </summary>
        public AttributiEstesiRangeLinguaCOSet()
            : base()
        {
        }

        /// <summary>
        /// The given list goes to the base as-is, and this constructor does not set Parent on the
        /// list's items itself.
        /// </summary>
        public AttributiEstesiRangeLinguaCOSet(List<AttributiEstesiRangeLinguaCO> list)
            : base(list)
        {
        }

        /// <summary>
        /// The cast to IEntity makes the call bind to the base constructor that takes an owning
        /// entity, the same one the BaseEntity overload uses.
        /// </summary>
        public AttributiEstesiRangeLinguaCOSet(AttributiEstesiRangeCO entity)
            : base((IEntity)entity)
        {
        }

        /// <summary>
        /// An owner of any BaseEntity type is accepted here, but AttachEntity links items only when
        /// that owner is an AttributiEstesiRangeCO.
        /// </summary>
        public AttributiEstesiRangeLinguaCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }

        /// <summary>
        /// The override is sealed, so subclasses cannot replace how items are linked to the parent.
        /// </summary>
        protected sealed override void AttachEntity(AttributiEstesiRangeLinguaCO item)
        {
            // The parent is read through the IEntityCollection interface, and "as" gives null both
            // when there is no parent and when the parent is some other entity type.
            AttributiEstesiRangeCO p = ((IEntityCollection)this).ParentEntity as AttributiEstesiRangeCO;
            // This null check covers both of those cases, so an unrelated or missing parent leaves
            // the item untouched and raises no error.
            if (p != null)
            {
                // The link goes from child to parent, and an item already holding a Parent has it
                // overwritten with this collection's parent.
                item.Parent = p;
            }
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità AttributiEstesiRangeLinguaCO
    /// </summary>
    public class AttributiEstesiRangeLinguaCO_Validations
    {
        /// <summary>
        /// The class holds no validation rules, so creating it has no effect and no check runs on
        /// AttributiEstesiRangeLinguaCO.
        /// </summary>
        public AttributiEstesiRangeLinguaCO_Validations()
        {
        } // fine metodo AttributiEstesiRangeLinguaCO_Validations
    } // fine AttributiEstesiRangeLinguaCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// Unlike the range-language collection, this one does not override AttachEntity, so adding
    /// items does not set any parent link on them.
    /// </summary>
    [DataContract]
    public class AttributiEstesiTipiCOSet : EntityCollection<AttributiEstesiTipiCO>
    {
        public AttributiEstesiTipiCOSet()
            : base()
        {
        }

        public AttributiEstesiTipiCOSet(List<AttributiEstesiTipiCO> list)
            : base(list)
        {
        }

        /// <summary>
        /// The owning entity is cast to IEntity so the call binds to the base constructor that
        /// takes an owner.
        /// </summary>
        public AttributiEstesiTipiCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità AttributiEstesiTipiCO
    /// </summary>
    public class AttributiEstesiTipiCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on AttributiEstesiTipiCO.
        /// </summary>
        public AttributiEstesiTipiCO_Validations()
        {
        } // fine metodo AttributiEstesiTipiCO_Validations
    } // fine AttributiEstesiTipiCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// The layout matches the other collections here and has no item-linking override.
    /// </summary>
    [DataContract]
    public class AttributoEstesoLinkedCOSet : EntityCollection<AttributoEstesoLinkedCO>
    {
        public AttributoEstesoLinkedCOSet()
            : base()
        {
        }

        public AttributoEstesoLinkedCOSet(List<AttributoEstesoLinkedCO> list)
            : base(list)
        {
        }

        public AttributoEstesoLinkedCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità AttributoEstesoLinkedCO
    /// </summary>
    public class AttributoEstesoLinkedCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on AttributoEstesoLinkedCO.
        /// </summary>
        public AttributoEstesoLinkedCO_Validations()
        {
        } // fine metodo AttributoEstesoLinkedCO_Validations
    } // fine AttributoEstesoLinkedCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// This collection has the same three constructors as the others and no override.
    /// </summary>
    [DataContract]
    public class AttributiEstesiValoriCOSet : EntityCollection<AttributiEstesiValoriCO>
    {
        public AttributiEstesiValoriCOSet()
            : base()
        {
        }

        public AttributiEstesiValoriCOSet(List<AttributiEstesiValoriCO> list)
            : base(list)
        {
        }

        public AttributiEstesiValoriCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità AttributiEstesiValoriCO
    /// </summary>
    public class AttributiEstesiValoriCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on AttributiEstesiValoriCO.
        /// </summary>
        public AttributiEstesiValoriCO_Validations()
        {
        } // fine metodo AttributiEstesiValoriCO_Validations
    } // fine AttributiEstesiValoriCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// This collection has the same three constructors as the others, and items added to it keep
    /// whatever Parent they already had.
    /// </summary>
    [DataContract]
    public class StatoAttualeCOSet : EntityCollection<StatoAttualeCO>
    {
        public StatoAttualeCOSet()
            : base()
        {
        }

        public StatoAttualeCOSet(List<StatoAttualeCO> list)
            : base(list)
        {
        }

        public StatoAttualeCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità StatoAttualeCO
    /// </summary>
    public class StatoAttualeCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on StatoAttualeCO.
        /// </summary>
        public StatoAttualeCO_Validations()
        {
        } // fine metodo StatoAttualeCO_Validations
    } // fine StatoAttualeCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// This collection has the same three constructors as the others and no override.
    /// </summary>
    [DataContract]
    public class AttributiEstesiSottotipiCOSet : EntityCollection<AttributiEstesiSottotipiCO>
    {
        public AttributiEstesiSottotipiCOSet()
            : base()
        {
        }

        public AttributiEstesiSottotipiCOSet(List<AttributiEstesiSottotipiCO> list)
            : base(list)
        {
        }

        public AttributiEstesiSottotipiCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità AttributiEstesiSottotipiCO
    /// </summary>
    public class AttributiEstesiSottotipiCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on AttributiEstesiSottotipiCO.
        /// </summary>
        public AttributiEstesiSottotipiCO_Validations()
        {
        } // fine metodo AttributiEstesiSottotipiCO_Validations
    } // fine AttributiEstesiSottotipiCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility

namespace SolraDex.Alyante.CO_Extendibility
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData;

    /// <summary>
    /// This collection has the same three constructors as the others and no override.
    /// </summary>
    [DataContract]
    public class PubblicazioneAttualeCOSet : EntityCollection<PubblicazioneAttualeCO>
    {
        public PubblicazioneAttualeCOSet()
            : base()
        {
        }

        public PubblicazioneAttualeCOSet(List<PubblicazioneAttualeCO> list)
            : base(list)
        {
        }

        public PubblicazioneAttualeCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }

    /// <summary>
    /// Implementazione delle regole di validazione dell'entità PubblicazioneAttualeCO
    /// </summary>
    public class PubblicazioneAttualeCO_Validations
    {
        /// <summary>
        /// The class holds no rules, so no validation runs on PubblicazioneAttualeCO.
        /// </summary>
        public PubblicazioneAttualeCO_Validations()
        {
        } // fine metodo PubblicazioneAttualeCO_Validations
    } // fine PubblicazioneAttualeCO_Validations

} // namespace SolraDex.Alyante.CO_Extendibility
