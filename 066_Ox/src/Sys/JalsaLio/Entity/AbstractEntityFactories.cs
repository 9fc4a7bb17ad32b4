// Written from the callers in this part (the original file is missing): the bases of the
// factories of entities and of the data contexts of an identity.
using System;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>A factory of the entities of type T.</summary>
    [Serializable]
    public abstract class AbstractEntityFactory<T> : OxObject, IOxEntityFactory
    {
        /// <summary>The type of the entities this factory builds.</summary>
        public Type TypeOfEntity
        {
            get { return typeof(T); }
        }
    }

    /// <summary>A factory of the data contexts of type T, known by that type.</summary>
    [Serializable]
    public abstract class AbstractEntityContextFactory<T> : AbstractFactoryWSDataContext, IOxEntityFactory
    {
        protected AbstractEntityContextFactory()
            : base(typeof(T))
        {
        }

        public Type TypeOfEntity
        {
            get { return typeof(T); }
        }
    }
}
