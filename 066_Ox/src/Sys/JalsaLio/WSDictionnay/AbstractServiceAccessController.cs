/*
 * Decides whether a caller identity may invoke a web-service method, and keeps a synchronized
 * key-to-method-info table for derived controllers. A method-level check first grants everything
 * to admins or to keys holding "[*]". Otherwise it goes through a delegate chosen once in the
 * constructor, which either calls CheckAccessRigths directly or goes through CachedAuthorization.
 * CheckAccessRigths in turn calls the service-level Authorized, which matches the security key
 * against a per-service regex compiled at construction from the dictionary's service list. Derived
 * classes supply the cache object, the cache switch, method lookup and key extraction, and may
 * override the virtual by-key table methods to change storage.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Collections;

using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    public abstract class AbstractServiceAccessController : OxObject, IOxServiceAccessController, IITCSyncClasse
    {
        /// <summary>
        /// Format template with {0} replaced by a service's group id; it matches a bracketed
        /// group:digits token with optional spaces. For group 7 it matches "[7:42]" or "[ 7 : 42 ]"
        /// anywhere in "[3:1][7:42]", but not "[17:42]", since only spaces may sit between "[" and
        /// the id; the digit run may be empty, so "[7:]" matches too.
        /// </summary>
        private const String pattern = @"(\[)([ ]*)({0})([ ]*)(:)([ ]*)([0-9]*([ ]*))(\])";

        private IMelneLinDictonary wsDitionary;
        /// <summary>
        /// Key-to-method-info table behind the by-key methods; on dispose its keys are disposed
        /// only when freeHashtable is set.
        /// </summary>
        private Hashtable cached;
        private bool freeHashtable;

        private delegate bool AuthorizedHandler(IMelneLinMethodInfos wsMethod, IWSIdentity identity);
        /// <summary>
        /// Holds either AuthorizedCached or AuthorizedWithOutCached, assigned once in the
        /// constructor from AccessCacheActive.
        /// </summary>
        private AuthorizedHandler _AuthorizedMethod;

        private bool freeAccessCached;

        /// <summary>
        /// One compiled regex per service info returned by the dictionary when this controller was
        /// built; a service without an entry makes the service-level Authorized throw
        /// KeyNotFoundException once it reaches the regex lookup.
        /// </summary>
        private Dictionary<IMelneLinInfos, Regex> regexAccess;

        public abstract IOxCachedAuthorization CachedAuthorization { get; }
        public abstract bool AccessCacheActive { get; }

        public abstract IMelneLinMethodInfos FindWSMethodInfos(IWSIdentity identity, object callContext);
        public abstract bool Authorized(IWSIdentity identity, object callContext);
        public abstract object GetKey(IWSIdentity identity, object callContext);

        private bool AuthorizedWithOutCached(IMelneLinMethodInfos wsMethod, IWSIdentity identity)
        { 
                return CheckAccessRigths(wsMethod, identity);
        }
       
        private bool AuthorizedCached(IMelneLinMethodInfos wsMethod, IWSIdentity identity)
        {
            // On the first request for a method/identity pair the right is computed and stored,
            // whether true or false, so later calls read the stored value without rerunning
            // CheckAccessRigths.
            if (!CachedAuthorization.Contains(wsMethod, identity))
            {
                bool status = CheckAccessRigths(wsMethod, identity);
                CachedAuthorization.AddAccess(wsMethod, identity, status);               
                return status;
            }
            else
            {
                return CachedAuthorization.GetAccess(wsMethod, identity);
            
            }
        }

        protected virtual bool AllAccess(IWSIdentity identity)
        {
            // Bypass applied before any per-method check: admin identities, or a non-empty key
            // that STRUtils.Contains finds "[*]" in, pass every method.
            return  identity.IsAdmin || (!STRUtils.IsNullOrEmpty(identity.SecurityKey) && STRUtils.Contains(identity.SecurityKey, "[*]")); 
      
        }

        protected virtual Hashtable NewCached()
        {
            // The synchronized wrapper serializes writes from several threads; SyncRoot and
            // IsSynchronized report this wrapper's values.
            return Hashtable.Synchronized(new Hashtable());
        }

        protected override void ExpliciteDispose()
        {
            try
            {
                // on libére les composants internes
                ClassUtils.FreeAndNull(ref wsDitionary);
                // on libére les objets detenus par le hashtable si demandé
                if (freeHashtable)
                {
                    // Disposes the table's keys, not the method infos stored as values.
                    CollectionUtils.DisposeAll(cached.Keys);
                }
                cached = null;
                if (freeAccessCached)
                {
                    // Reads the abstract CachedAuthorization property at dispose time and frees
                    // whatever it returns.
                    ClassUtils.FreeObject( CachedAuthorization);
                }
            }
            finally
            {
                // on appelle le code parent en dernier
                base.ExpliciteDispose();
            }
        }
        private Regex NewRegex(IMelneLinInfos wsIfos)
        {
            return new Regex(STRUtils.Format(pattern, wsIfos.OxGroupeId.ToString()), RegexOptions.CultureInvariant | RegexOptions.Compiled | RegexOptions.IgnoreCase | RegexOptions.Multiline); 
        }
        private object syncRoot = new object();
        /// <summary>
        /// The table is created first, then the authorization path is chosen and the regexes
        /// compiled. AccessCacheActive is read here, inside the base constructor, so a derived
        /// override runs before the derived constructor body and the choice never changes
        /// afterwards.
        /// </summary>
        protected AbstractServiceAccessController(IMelneLinDictonary wsDitionary, bool freeHashtable, bool freeAccessCached)
            : base()
        {
            cached = NewCached();
            this.wsDitionary = wsDitionary;
            this.freeHashtable = freeHashtable;
            this.freeAccessCached = freeAccessCached;

            if (AccessCacheActive)
            {
                _AuthorizedMethod = AuthorizedCached;
            }
            else
            {
                _AuthorizedMethod = AuthorizedWithOutCached;
            }

            IMelneLinInfos[] arrayInfos = wsDitionary.WSInfos;
            // Sized from the array; Add throws ArgumentException if the dictionary yields the same
            // info twice.
            regexAccess = new Dictionary<IMelneLinInfos, Regex>(arrayInfos.Length);

            foreach (IMelneLinInfos oneInfos in wsDitionary.WSInfos)
            {
                regexAccess.Add(oneInfos, NewRegex(oneInfos));
            }



        }



        protected virtual void AddWSMethodInfosByKey(IWSIdentity identity, IMelneLinMethodInfos wsMethod, object key)
        {
            // Indexer assignment, so an existing key is overwritten instead of throwing.
            cached[key] = wsMethod;
        }

        protected virtual void RemoveKey(IWSIdentity identity, object key)
        {
            cached.Remove(key);

        }

        protected virtual IMelneLinMethodInfos GetWSMethodInfosByKey(IWSIdentity identity, object key)
        {
            // A missing key yields null, as Hashtable's indexer returns null for absent keys.
            return (IMelneLinMethodInfos)cached[key];

        }
        protected virtual bool ContainsWSMethodInfosByKey(IWSIdentity identity, object key)
        {
            return cached.ContainsKey(key);
        }

        protected virtual void ClearCache()
        {
            cached.Clear();
        }




        #region Authorized
        
        /// <summary>
        /// Checks run in this order: a method open to all is granted, a non-public one is refused,
        /// and the caller must pass the service-level group test. Then STRUtils.Contains must find
        /// the method's single OxIdentifier in the key, or, when MultiOxId is set, every entry of
        /// OxIdentifierArray. With ids A and B both must be found, and an empty array grants
        /// access.
        /// </summary>
        protected virtual bool CheckAccessRigths(IMelneLinMethodInfos wsMethod, IWSIdentity identity)
        {
            if (wsMethod.AllAccess)
            { return true; }

            if (!wsMethod.Public)
            { return false; }

            // on teste le groupe de la méthode
            if (!this.Authorized(wsMethod.WebServiceInfos, identity))
            { return false; }

            // le groupe est correct
            // on lance le test rigoureux
            if (wsMethod.MultiOxId == false)
            {
                return STRUtils.Contains(identity.SecurityKey, wsMethod.OxIdentifier);
            }
            else
            {
                string[] ids = wsMethod.OxIdentifierArray;
                foreach (string oneId in ids)
                {
                    if (!STRUtils.Contains(identity.SecurityKey, oneId))
                    {
                        return false;
                    }
                }
            }
            return true;
        }


        #endregion
        #region IOxServiceAccessController Membres

        public IMelneLinDictonary WSDitionary
        {
            get { return this.wsDitionary; }
        }

        public object SyncRoot
        {
            // With the default NewCached this is the synchronized table's root, so external code
            // locking on it serializes with the table's own writes.
            get { return cached.SyncRoot; }
        }

        public bool IsSynchronized
        {
            get { return cached.IsSynchronized; }
        }

        public void AddWSMethodInfos(IWSIdentity identity, IMelneLinMethodInfos wsMethod, object key)
        {
            AddWSMethodInfosByKey(identity, wsMethod, key);
        }

        public void RemoveWSMethodInfos(IWSIdentity identity, object key)
        {
            RemoveKey(identity, key);
        }

        public IMelneLinMethodInfos GetWSMethodInfos(IWSIdentity identity, object key)
        {
            return GetWSMethodInfosByKey(identity, key);
        }

        public bool ContainsWSMethodInfos(IWSIdentity identity, object key)
        {
            return ContainsWSMethodInfosByKey(identity, key);
        }



        #endregion

        #region IOxServiceAccessController Membres

        protected bool InnerAuthorizedMethod(IMelneLinMethodInfos wsMethod, IWSIdentity identity)
        {
            return _AuthorizedMethod(wsMethod, identity);
        }


        #endregion

        #region IOxServiceAccessController Membres


        public bool Authorized(IMelneLinMethodInfos wsMethod, IWSIdentity identity)
        {
            // This shortcut runs before the delegate, so admin and "[*]" identities never reach
            // CachedAuthorization through this method.
            if (AllAccess(identity))
            {
                return true;
            }
            return InnerAuthorizedMethod(wsMethod, identity);



        }



        #endregion

        #region IOxServiceAccessController Membres


        /// <summary>
        /// Service-level test: services open to all pass, and an empty key lets only admins
        /// through. Otherwise the key must match the service's group regex; for example, group 7
        /// passes with "[7:42]" anywhere in the key.
        /// </summary>
        public bool Authorized(IMelneLinInfos wsInfo, IWSIdentity identity)
        {


            if (wsInfo.AllAccess)
            {
                return true;
            }

            if (STRUtils.IsNullOrEmpty(identity.SecurityKey))
            {
                // le conteneur non securisé
                // on teste si l'utilisateur est admin
                return identity.IsAdmin;
            }
            // le conteneur est securisé
            // on entre par le cache
            return regexAccess[wsInfo].IsMatch(identity.SecurityKey);

           


        }








        #endregion
    }
}
