// Written from the callers in this part (the original file is missing): one instance of a
// class of the registry, created on first use and held until it is released.
using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.RegisterClasse.Classes.ModeleInstance
{
    public abstract class PRISATROInstanceInfosClassRegister<T> : PRISATROObject
    {
        private readonly string nameRef;
        private T instance;
        private bool hasInstance;

        protected PRISATROInstanceInfosClassRegister()
        {
        }

        protected PRISATROInstanceInfosClassRegister(int _Code)
            : this(STRUtils.IntToStr(_Code))
        {
        }

        protected PRISATROInstanceInfosClassRegister(string _NameRef)
        {
            nameRef = _NameRef;
        }

        /// <summary>Name of the registered class; without one, T itself is created.</summary>
        public string NameRef
        {
            get { return nameRef; }
        }

        public bool HasInstance
        {
            get { return hasInstance; }
        }

        public T Instance
        {
            get
            {
                if (!hasInstance)
                {
                    T o = STRUtils.IsNullOrEmpty(nameRef)
                        ? (T)ClassUtils.NewInstance(typeof(T))
                        : (T)PRISATRORegisterClass.CreateClassRef(nameRef);
                    instance = o;
                    hasInstance = true;
                    OnInvokObj(o);
                }
                return instance;
            }
        }

        protected virtual void OnInvokObj(T o)
        {
        }

        protected void SetNullInstance()
        {
            instance = default(T);
            hasInstance = false;
        }
    }
}
