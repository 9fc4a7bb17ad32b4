/*
 * Keeps one process-wide registry of PRISATROInfosClass descriptors keyed by upper-cased reference
 * names, with overloads that accept an integer code turned into a key by STRUtils.IntToStr.
 * RegisterClass adds a descriptor and rejects a name already present, and RegisterClassMainClass
 * does the same once and remembers the result as MainClass. Lookups, type-filtered queries and
 * CreateClassRef all read the same dictionary; CreateClassRef finds a descriptor and asks it for a
 * new instance. UnRegisterClass removes an entry under a lock on the type and by default disposes
 * the descriptor; no other member takes that lock.
 */
using System;
using System.Collections.Generic;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys;
using Ox.Framework.Sys.RegisterClasse;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.RegisterClasse
{
    public static class PRISATRORegisterClass
    {
        #region Constants

        /// <summary>
        /// Message texts for the exceptions thrown below: DelImp is used by UnRegisterClass, and
        /// DuplicRef and RefIMP by RegisterClass.
        /// </summary>
        public const string DelImp = "Impossible de déférencer la classe";
        public const string ClassNoRef = "Classe non référencée";
        public const string NameRefO = "Nom de la référence obligatoire";
        public const string NewObjImp = "Impossible d'évoquer le constructeur";

        public const string DuplicRef = "Réfencement class dupliqué";
        public const string RefIMP = "Référencement de la classe impossible";
        public const string RefNull = "Réfence est à null";
        public const string RefNullMessage = "PRISATROInfosClass doit être assigné";
        #endregion

        #region Fields
        // #######################
        private static PRISATROInfosClass mainclasse;
        /// <summary>
        /// The values are the registered descriptors themselves, so lookups return the same shared
        /// objects.
        /// </summary>
        private static Dictionary<string, PRISATROInfosClass> classesRegister;

        #endregion

		#region Constructeur statique static PRISATRORegisterClass()
		static PRISATRORegisterClass()
		{
            // The dictionary uses the default ordinal string comparison, so names match regardless
            // of case only because keys and lookups are upper-cased.
            classesRegister = new Dictionary<string, PRISATROInfosClass>();
		}
		#endregion

        // #######################
        private static PRISATROInfosClass FindClass(string nameref)
        {
            PRISATROInfosClass output=null;
            // Trims and upper-cases the name before the lookup, so " client " and "CLIENT" find
            // the same entry; a missing name yields null rather than an exception.
            if (classesRegister.TryGetValue(STRUtils.TrimUpperCase(nameref), out output)) 
            {
                return output;
            }
            return null;
        }

        // #######################
        public static bool IsRegister(int code)
        {
            // Looks up the code's string form exactly as IntToStr produces it, without trimming or
            // upper-casing.
            return classesRegister.ContainsKey(STRUtils.IntToStr(code));
        }

        // #######################
        public static bool IsRegister(string nameref)
        {
            // Null or empty names are reported as not registered without touching the dictionary;
            // other names are trimmed and upper-cased, as in FindClass.
            return  (!STRUtils.IsNullOrEmpty(nameref))
                    &&
                    (classesRegister.ContainsKey(STRUtils.UpperCase(STRUtils.Trim(nameref))));
        }

        public static PRISATROInfosClass MainClass
        {
            get
            {
                return mainclasse;
            }
        }

        public static int Count
        {
            get
            {
                return classesRegister.Count;
            }
        }

        #region Get_Infos_Class_Register
        // #######################
        public static List<PRISATROInfosClass> InfosClasseRegister
        {
            get 
            {
                // Returns a new list on each call, so changing it does not alter the registry; the
                // order is the dictionary's enumeration order.
                return new List<PRISATROInfosClass>(classesRegister.Values); ;
            }
        }
        #endregion

        #region Registers
        #region RegisterClass
        // #######################
        public static void RegisterClassMainClass(PRISATROInfosClass maininfosclass)
        {
            // The main class can be set only once, and a second call throws whatever its argument.
            // Because RegisterClass runs before the assignment, a duplicate name leaves MainClass
            // unset.
            if (mainclasse == null)
            {
                if (maininfosclass != null)
                {
                    RegisterClass(maininfosclass);
                    mainclasse = maininfosclass;
                }
                else
                {
                    throw new PRISATROArgNullException("maininfosclass");
                }
            }
            else
            {
                throw new PRISATROArgNullException("Main Class Déjà référencée");
            }
        }

        // #######################
        public static PRISATROInfosClass RegisterClass(Type typeref, string nameref, string titre, string commentaire)
        {
            // The descriptor is built from the arguments and goes through the same duplicate check
            // as one built by a caller; the new descriptor is returned.
            PRISATROInfosClass infosclass = new _PRISATROInfosClass(nameref, titre, commentaire, typeref);

            RegisterClass(infosclass);
            return infosclass;
        }

        // #######################
        public static PRISATROInfosClass RegisterClass(Type typeref, string nameref)
        {
            PRISATROInfosClass infosclass = new _PRISATROInfosClass(nameref, typeref);

            RegisterClass(infosclass);

            return infosclass;
        }

        // #######################
        public static void RegisterClass(PRISATROInfosClass infosclass)
        {
            if (infosclass == null)
            {
                throw new PRISATROArgNullException("infosclass");
            }

            // A name already present, compared after trimming and upper-casing, throws
            // PRISATROArgumentException and leaves the registry unchanged.
            if (IsRegister(infosclass.NameRef))
            {
                throw new PRISATROArgumentException(PRISATRORegisterClass.DuplicRef, PRISATRORegisterClass.RefIMP);
            }
            else
            {
                // The descriptor is flagged as globally registered before it is inserted.
                infosclass._IsGlobalRefClass=true;
                classesRegister.Add(STRUtils.UpperCase(infosclass.NameRef), infosclass);
            }
        }
        #endregion

        #region UnRegisterClass
        // #######################
        public static void UnRegisterClass(string namerefclass)
        {
            UnRegisterClass(namerefclass, true);
        }

        // #######################
        public static void UnRegisterClass(string namerefclass, bool free)
        {
            // Lookup, removal and disposal all happen under one lock on the type.
            lock (typeof(PRISATRORegisterClass))
            {
                if (PRISATRORegisterClass.IsRegister(namerefclass))
                {
                    string key = STRUtils.UpperCase(STRUtils.Trim(namerefclass));
                    // The descriptor is read before removal so it can still be disposed after its
                    // key is gone.
                    PRISATROInfosClass classeitc = classesRegister[key];

                    try
                    {

                        // The return runs the finally block, so the entry is removed first and
                        // then, when free is true, the descriptor is disposed; with free false the
                        // descriptor is left undisposed.
                        classesRegister.Remove(key);
                        return;

                    }
                    finally
                    {
                        if (free)
                        {
                            classeitc.Dispose();
                        }
                    }
                }
                else
                {
                    // An unknown, null or empty name throws ArgumentException with DelImp as the
                    // message and the name text as the second argument.
                    throw new ArgumentException(DelImp, "Classe non référencée : " + namerefclass);
                }
            }
        }

        // #######################
        public static void UnRegisterClass(int code)
        {
            UnRegisterClass(code, true);
        }

        // #######################
        public static void UnRegisterClass(int code, bool free)
        {
            // Code overloads convert the number with IntToStr and follow the name path, disposing
            // by default.
            UnRegisterClass(STRUtils.IntToStr(code), free);
        }
        #endregion
        #endregion

        public static T[] GetTypeInfosClass <T>(bool inherited)
        {
            Type typeclass=typeof(T);
            // The capacity is set to the registry size, which is the largest possible number of
            // matches.
            List<T> oid=new List<T>(PRISATRORegisterClass.classesRegister.Count);
            
            foreach (KeyValuePair<string,PRISATROInfosClass> item in PRISATRORegisterClass.classesRegister)
            {
                if (inherited)
                {
                    // This filters on the descriptor stored in item.Value, not on the string key.
                    if (ClassUtils.ClassIs(typeclass, item.Value))
                    {
                        oid.Add((T)(object)item.Value);
                    }
                }
                else if (typeclass == item.Value.GetType())
                {
                    // Without inheritance, only descriptors whose runtime type equals T exactly
                    // are kept, so the cast through object cannot fail.
                    oid.Add((T)(object)item.Value);
                }
            }
            return oid.ToArray();
        }

        #region Get_InfosClasseRegister
        // #######################
        public static List<PRISATROInfosClass> Get_InfosClasseRegister()
        {
            // Returns the same fresh snapshot as InfosClasseRegister.
            return PRISATRORegisterClass.InfosClasseRegister;
        }
        #endregion
        #region GetInfosClass
        public static PRISATROInfosClass[] GetInfosClass(Type type,bool inherited)
        {
            // With inherited false, this defers to the exact-type overload below.
            if (inherited)
            {
                List<PRISATROInfosClass> list = new List<PRISATROInfosClass>();
                foreach (KeyValuePair<string, PRISATROInfosClass> item in PRISATRORegisterClass.classesRegister)
                {
                    if (ClassUtils.ClassIs(type, item.Value))
                    {
                        list.Add(item.Value);
                    }
                }
                return list.ToArray();
            }
            return PRISATRORegisterClass.GetInfosClass(type);
        }
        // #######################
        public static PRISATROInfosClass[] GetInfosClass(Type type)
        {
            List<PRISATROInfosClass> list = new List<PRISATROInfosClass>();
            foreach (KeyValuePair<string, PRISATROInfosClass> item in PRISATRORegisterClass.classesRegister)
            {
                // Compares the descriptor object's own runtime type, so descriptors of a subclass
                // of type are not included.
                if (item.Value.GetType() == type)
                {
                    list.Add(item.Value);
                }
            }
            return list.ToArray();
        }
        #endregion


        #region GetClassRef
        // #######################
        public static PRISATROInfosClass GetRefClass(string nameref)
        {
            // Returns null for an unknown name; CreateClassRef turns that into an exception.
            return FindClass(nameref);
        }

        // #######################
        public static PRISATROInfosClass GetRefClass(int code)
        {
            return GetRefClass(STRUtils.IntToStr(code));
        }
        #endregion

        #region CreateClassRef
        // #######################
        public static object CreateClassRef(int code)
        {
            return CreateClassRef(STRUtils.IntToStr(code));
        }

        // #######################
        public static object CreateClassRef(int code, object param)
        {
            return CreateClassRef(STRUtils.IntToStr(code),param);
        }

        // #######################
        public static object CreateClassRef(string nameref)
        {

            // Null, empty or whitespace names are rejected before any lookup.
            if (STRUtils.IsNullOrWhiteSpace(nameref))
            {
                throw new PRISATROArgumentException("nameref not defined");
            }
                        
            PRISATROInfosClass infosclass=PRISATRORegisterClass.GetRefClass(nameref);
            // An unregistered name throws NoRegistryInfosClassException rather than returning
            // null.
            if(infosclass==null)
            {
                throw new NoRegistryInfosClassException("Not found: "+nameref);
            }
            // Construction is left to the descriptor's NewInstance.
            return infosclass.NewInstance();
        }

        // #######################
        public static object CreateClassRef(string nameref ,object param)
        {
            if (STRUtils.IsNullOrWhiteSpace(nameref))
            {
                throw new PRISATROArgumentException("nameref not defined");
            }

            PRISATROInfosClass infosclass = PRISATRORegisterClass.GetRefClass(nameref);
            if (infosclass == null)
            {
                throw new NoRegistryInfosClassException("Not found: " + nameref);
            }

            // Same checks as the overload without a parameter; param is passed to the descriptor's
            // NewInstance unchanged.
            return infosclass.NewInstance(param);
        }
        #endregion
    }
}
