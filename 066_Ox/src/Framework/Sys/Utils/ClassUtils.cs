/*
 * Static helpers for reflection-based object creation, casting, type and interface checks, and
 * version comparison, plus release rules for IITCClassInstance objects. Most failures from
 * Activator or casts are caught and rethrown as ClassUtilsException, which carries a method label
 * and a message and keeps the original exception as its inner exception. Object creation can
 * continue into SendParamRef, which hands a parameter to the new object's NewInstanceRefClass.
 * Releasing goes through FreeClassInstance, whose ReferenceType and Owner rules match
 * CheckRulesClassInstance. Several overloads only forward to _ClassUtils or to a fuller overload
 * with default arguments.
 */
using System;
using System.Reflection;

using Ox.Framework.Base.Loggings;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Interfaces.Loggings;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Services;
using Ox.Framework.Sys.Utils.Classes;
using Ox.Framework.Sys.Ressources;

namespace Ox.Framework.Sys.Utils
{
    /// <summary>
    /// Classe de manipulation de type .NET
    /// </summary>.
   public static class ClassUtils
    {
        #region CreateInstance

        #region CreateNonPublicInstance
        public static object CreateNonPublicInstance(Type type)
        {
            // The null becomes the args array, so Activator looks for a parameterless constructor,
            // whether it is public or not.
            return CreateNonPublicInstance(type, null);
        }
        #endregion

        #region CreateNonPublicInstance(Type type, params object[] args)
        public static object CreateNonPublicInstance(Type type, params object[] args)
        {
            // The flags cover public and non-public instance constructors, so a private
            // constructor is found as well. The binder and culture are null, so the default binder
            // and current culture apply. Activator's own exceptions are not wrapped here.
            return Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public |
                                                BindingFlags.NonPublic | BindingFlags.CreateInstance ,
                                                null, args, null);
        }
        #endregion
        #endregion

        #region Cast


        #region Cast(IITCParamRef paramRef, PRISATROTypeCastParamRef typeCast)
        public static T Cast<T>(IITCParamRef paramRef, PRISATROTypeCastParamRef typeCast)
        {
            // The default branch throws inside this try block. An unknown typeCast therefore
            // reaches the caller wrapped in a second ClassUtilsException, with the inner one
            // holding "Type de cast inconnu!".
            try
            {
                // tcd_Sender reads paramRef.Sender and tcd_Param reads paramRef.Param. Each value
                // then goes through Cast<T>(object), so a null member gives default(T). A null
                // paramRef throws when its member is read and ends up wrapped by the catch below.
                switch (typeCast)
                {
                    case PRISATROTypeCastParamRef.tcd_Sender:
                        return Cast<T>(paramRef.Sender);

                    case PRISATROTypeCastParamRef.tcd_Param:
                        return Cast<T>(paramRef.Param);

                    default:
                        throw new ClassUtilsException("Cast", "Type de cast inconnu!");

                }
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("Cast", STRUtils.Format("Erreur de CAST du dictionnaire. Vérifier le type : {0}", typeof(T)), En);
            }
        }
        #endregion

        #region Cast(DictionaryEntry dict, PRISATROTypeCastDictionnaire typeCast)


        public static T Cast<T>(System.Collections.DictionaryEntry dict, PRISATROTypeCastDictionnaire typeCast)
        {
            try
            {
                // tcd_Key reads dict.Key and tcd_Value reads dict.Value. DictionaryEntry is a
                // struct, so the entry itself can never be null.
                switch (typeCast)
                {
                    case PRISATROTypeCastDictionnaire.tcd_Key:
                        return Cast<T>(dict.Key);

                    case PRISATROTypeCastDictionnaire.tcd_Value:
                        return Cast<T>(dict.Value);

                    default:
                        throw new ClassUtilsException("Cast", "Type de cast inconnu!");

                }
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("Cast", STRUtils.Format("Erreur de CAST du dictionnaire. Vérifier le type : {0}", typeof(T)), En);
            }
        }
        #endregion

        #region Cast(object value)
        public static T Cast<T>(object value)
        {
            try
            {
                // A null value gives default(T), which is null for reference types and zero for
                // value types. For example, Cast<int>(null) returns 0 and does not throw.
                if (value == null) return default(T);

                // A boxed value type unboxes only to its exact type. Casting a boxed int to long
                // therefore throws InvalidCastException, which the catch wraps with the name of T.
                return (T)value;
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("Cast", STRUtils.Format("Erreur de CAST. Vérifier le type : {0}", typeof(T)), En);
            }
        }
        #endregion
        #endregion

        #region CheckRulesClassInstance(IITCClassInstance obj)

		/// <summary>
        /// Verifie si le referencement de <paramref name="obj"/> est correct:
        /// 
        /// 	- IITCClassInstance.Owner == null pour Static ou None
        /// 	- IITCClassInstance.Owner != null pour Owner
        /// </summary>
        /// <param name="obj"></param>
        public static void CheckRulesClassInstance(IITCClassInstance obj)
        {
            // Owner requires a non-null Owner and None requires a null Owner. Static places no
            // rule on Owner here.
            if (obj == null) throw new PRISATROArgNullException("instance");

            switch (obj.ReferenceType)
            {
                case ReferenceInstanceClassType.Owner:
                    if (obj.Owner == null) throw new ClassInstanceException("Invalide Rule : obj.Owner == null &  ReferenceInstanceClassType.Owner");
                    break;

                case ReferenceInstanceClassType.Static:
                    break;

                case ReferenceInstanceClassType.None:
                    if (obj.Owner != null) throw new ClassInstanceException("Invalide Rule : obj.Owner != null &  ReferenceInstanceClassType.None");
                    break;

                // An unknown ReferenceType is reported through PRISATROArgNullException, with the enum
                // value text as its argument.
                default: throw new PRISATROArgNullException(obj.ReferenceType.ToString());
            }
        }
        #endregion

        #region FreeClassInstance(object instanceCall, ref IITCClassInstance obj)
		/// <summary>
        /// Libere la reference de classe <paramref name="obj"/>, 
        /// 
        /// exemple:
        /// 		[Objet Classe]
        /// 		[Objet A]
        /// 		[Objet B]
        /// 
        /// (Objet A)a = new (Objet A)([Objet Classe]);
        /// (Objet B)b = new (Objet B)([Objet A]);
        /// 
        /// Pour libérer l'objet [Objet Classe] du dessus, il faut appeler FreeClassInstance depuis [Objet A] .
        /// 
        /// 
        /// return true si la reference est libérée.
        /// 
        /// </summary>
        /// <param name="obj">Objet a libérer</param>
        /// <param name="instanceCall">instance de l'appelant</param>
        /// <remarks>
        /// Utiliser PRISATROHashTableClassInstanceWithReference pour prendre connaissance des references.
        /// </remarks>
        public static bool FreeClassInstanceAndNull(object instanceCall, ref IITCClassInstance obj)
        {
            // obj is set to null even when FreeClassInstance returns false and nothing was
            // released. The caller's reference is dropped in every case, except when an exception
            // is thrown first.
            bool retour = FreeClassInstance(instanceCall, obj);
            obj = null;
            return retour;
        }

        public static bool FreeClassInstance(object instanceCall, IITCClassInstance obj)
        {
            // A reusable instance is never released and always returns false, whatever its
            // ReferenceType is.
            if (obj == null) throw new PRISATROArgNullException("obj");

            if (!obj.IsReusable)
            {
                switch (obj.ReferenceType)
                {
                    case ReferenceInstanceClassType.Owner:
                        // Only the caller passed as Owner can release an Owner-referenced
                        // instance. Any other caller breaks out of the switch and gets false.
                        if (instanceCall == obj.Owner)
                        {
                            FreeObject(obj);
                            return true;
                        }
                        break;

                    // Static instances are never released through this method.
                    case ReferenceInstanceClassType.Static:
                        return false;

                    // An instance with no owner is released for any caller.
                    case ReferenceInstanceClassType.None:
                        FreeObject(obj);
                        return true;

                    default: 
                        throw new PRISATROArgNullException(obj.ReferenceType.ToString());
                }
            }

            return false;
        }

        #endregion

        #region Equal
        public static bool Equal(object o1, object o2)
        {
            return Object.Equals(o1, o2);
        }
        #endregion

        #region FreeAndNull
        public static void FreeAndNull<T>(ref T o)
        {
            // For a value type T, o is boxed before it reaches FreeObject, so the caller's
            // variable is only reset to default(T).
            FreeObject(o);
            o = default(T);
        }
        #endregion

        #region FreeObject
        public static void FreeObject(object o)
        {
            _ClassUtils.FreeObject(o);
         }
        #endregion

        public static T NewInstance<T>(object[] args)
        {
            try
            {
                // Passing null for args makes Activator use the parameterless constructor. Any
                // failure, including the cast to T, is wrapped with the name of T.
                return (T)NewInstance(typeof(T), args);
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("NewInstance<T>(object[] args)", "Impossible de créer l'instance : " + typeof(T).Name, En);
            }
        }

        #region NewInstance & SendConstructeurRefClass
        public static T NewInstance<T>()
        {
            try
            {
                // This needs a public parameterless constructor. A missing one surfaces as the
                // wrapped exception below.
                return Activator.CreateInstance<T>();
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("NewInstance<T>", "Impossible de créer l'instance : " + typeof(T).Name, En);
            }

        }
        #endregion
        public static T NewInstance<T>(object parametre)
        {
            // Creation failures come out of NewInstance<T>() as their own ClassUtilsException, so
            // they bypass the "must implement" message below.
            T retour = NewInstance<T>();

            try
            {
                // If T does not implement IITCRefClassParamRef, the as cast yields null and
                // SendParamRef throws "instance à null!". The catch then reports that T must
                // implement the interface. The instance that was already created is not returned.
                SendParamRef(retour as IITCRefClassParamRef, parametre);
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("NewInstance<T>", "Le type doit implementer IITCRefClassParamRef!!", En);
            }

            return retour;
        }

        #region SendParamRef
        /// <summary>
        /// Permet d'envoyer un paramètre à la méthode IITCRefClassParamRef.NewInstanceRefClass,  
        /// si retSenderRefClass n'est pas null.
        /// <para>Si <paramref name="parametre"/> n'hérite pas de IITCParamRef, il sera placé dans IITCParamRef.Param passé à 
        /// l'appel de la méthode IITCRefClassParamRef.NewInstanceRefClass.</para>
        /// </summary>
        public static void SendParamRef(IITCRefClassParamRef instance, object parametre)
        {
            // No PRISATROInfosClass is given, so NewInstanceRefClass receives null as its first
            // argument.
            SendParamRef(instance, null, parametre);
        }

        /// <summary>
        /// Wraps a parametre that is not an IITCParamRef in a temporary PRISATROParamClassRef, with the
        /// value in Param and a null first argument. A null parametre is wrapped the same way, so
        /// NewInstanceRefClass always gets a non-null param. A parametre that is already an
        /// IITCParamRef is passed through and not disposed here.
        /// </summary>
        public static void SendParamRef(IITCRefClassParamRef instance, PRISATROInfosClass infosClass, object parametre)
        {
            if (Assigned(instance))
            {
                // isTemp marks a wrapper made here, so that only this wrapper is disposed and a
                // caller's own IITCParamRef is left alone.
                bool isTemp = false;
                IITCParamRef param = parametre as IITCParamRef;
                
                if (IsNull(param))
                {
                    param = new PRISATROParamClassRef(null, parametre);
                    isTemp = true;
                }

                try
                {
                    // This runs inside try/finally, so the temporary wrapper is disposed even when
                    // NewInstanceRefClass throws. The exception itself still reaches the caller.
                    instance.NewInstanceRefClass(infosClass, param);
                }
                finally
                {
                    if (isTemp)
                    {
                        (param as IDisposable).Dispose();
                    }
                }
            }
            else
            {
                throw new ClassUtilsException("SendParamRef", "instance à null!", null);
            }
        }

        #endregion

        public static object NewInstance(Type type, object parametre)
        {
            // Creation goes through NewInstance(Type) with nonPublic set to false, and any failure
            // there escapes unwrapped by this method.
            object retour = NewInstance(type);

            try
            {
                // The direct cast throws InvalidCastException when the type does not implement
                // IITCRefClassParamRef. A null result instead leads SendParamRef to throw. The
                // catch wraps both cases under the same "must implement" message.
                SendParamRef((IITCRefClassParamRef)retour, parametre);
            }
            catch (Exception En)
            {
                throw new ClassUtilsException("NewInstance", "Le type doit implementer IITCRefClassParamRef!!", En);
            }

            return retour;
        }


        /// <summary>
        /// Instanciation du type <paramref name="in_Type"/> en tenant compte de l'hérité d'IITCRefClassParamRef
        /// </summary>
        /// <param name="in_Type">Type à instancier</param>
        /// <returns>Type instancié</returns>
        /// <exception cref="ClassUtilsException">Si non reussite de l'instanciation du type</exception>
        public static object NewInstance(Type in_Type)
        {
            return NewInstance(in_Type, false);
        }

        /// <summary>
        /// Instanciation du type <paramref name="_Type"/> en tenant compte de l'hérité d'IITCRefClassParamRef
        /// </summary>
        /// <param name="_Type">Type à instancier</param>
        /// <returns>Type instancié</returns>
        /// <exception cref="ClassUtilsException">Si non reussite de l'instanciation du type</exception>
        public static object NewInstance(Type _Type, bool nonPublic)
        {
            // All Type-based creation without arguments ends here, in _ClassUtils.NewInstance,
            // including the parameterless NewInstance(Type) overload.
            return _ClassUtils.NewInstance(_Type, nonPublic);
        }

        #region NewInstance
        public static object NewInstance(Type _Type, object[] Arguments)
        {
            if (_Type != null)
            {
                try
                {
                    // The runtime picks the public constructor that matches the runtime types of
                    // Arguments. A null Arguments selects the parameterless constructor.
                    return Activator.CreateInstance(_Type, Arguments);
                }
                catch (Exception En)
                {
                    throw new ClassUtilsException("(Type _Type, object[] Arguments)", "Impossible de créer l'instance : " + _Type.Name, En);
                }
            }
            else
                throw new ClassUtilsException("(Type _Type, object[] Arguments)", "Type de class non définie");
        }
        public static object NewInstance(Type in_Type, object[] args, BindingFlags in_Flags)
        {
            if (in_Type != null)
            {
                try
                {
                    // in_Flags decides which constructors are visible. The binder and culture are
                    // left null, so the defaults apply.
                    return Activator.CreateInstance(in_Type, in_Flags, null, args, null);
                }
                catch (Exception En)
                {
                    throw new ClassUtilsException("(Type _Type, object[] Arguments)", "Impossible de créer l'instance : " + in_Type.Name, En);
                }
            }
            else
                throw new ClassUtilsException("(Type _Type, object[] Arguments)", "Type de class non définie");
        }
        #endregion

        #region IsNull & Assigned
		public static bool IsNull(object obj) { return (obj == null); }
		public static bool Assigned(object obj) { return (obj != null); }
        #endregion

        #region Inteface
        /// <summary>
        /// This label is passed to ClassUtilsException by most interface checks. One branch of the
        /// four-argument CheckInterface passes its own literal instead.
        /// </summary>
        private const string STR_CheckInterface = "CheckInterface";
        #region CheckInterface(Type type, string interfaceType)
        public static bool CheckInterface(Type type, string interfaceType, bool in_IgnoreCase)
        {
            // A case-sensitive or case-insensitive lookup can be chosen, but a missing interface
            // only returns false and never throws.
            return CheckInterface(type, interfaceType, in_IgnoreCase, false);
        }

        public static bool CheckInterface(Type type, string interfaceType)
        {
            // This overload matches the interface name case-insensitively and returns false
            // instead of throwing.
            return CheckInterface(type, interfaceType, true, false);
        }

        private static bool InternalCheckInterface(Type type, string interfaceType, bool in_IgnoreCase, bool throwErreur)
        {
            // Type.GetInterface looks the interface up by name, among all interfaces the type
            // implements, inherited ones included. When throwErreur is true, a missing interface
            // raises ClassUtilsException naming both the type and the interface.
            if (type.GetInterface(interfaceType, in_IgnoreCase) == null)
            {
                if (throwErreur)
                {
                    throw new ClassUtilsException(STR_CheckInterface, 
                              String.Format("{0} n'implémente pas l'interface {1}", type.FullName, interfaceType));
                }

                return false;
            }

            return true;
        }

        public static bool CheckInterface(Type in_Type, Type in_TypeInterface, bool throwErreur)
        {
            if (in_Type == null) throw new PRISATROArgNullException("in_Type à null");
            if (in_TypeInterface == null) throw new PRISATROArgNullException("in_TypeInterface à null");

            // The lookup uses the interface's full name and is case-sensitive, so the namespace
            // must match as well as the simple name.
            return InternalCheckInterface(in_Type, in_TypeInterface.FullName, false, throwErreur);

        }

        public static bool CheckInterface<I>(Type in_Type, bool throwErreur) where I : class
        {
            if (in_Type == null) throw new PRISATROArgNullException("in_Type à null");

            Type t = typeof(I);
            if (!t.IsInterface) throw new ClassUtilsException(STR_CheckInterface, "I n'est pas une interface");

            return InternalCheckInterface(in_Type, t.FullName, false, throwErreur);

        }


        public static bool CheckInterface(Type type, string interfaceType, bool in_IgnoreCase, bool throwErreur)
        {
            // A null type and an empty interfaceType both throw, even when throwErreur is false.
            // Only a type that is found not to implement the interface can return false.
            if (Assigned(type))
            {
                if (!STRUtils.IsNullOrEmpty(interfaceType))
                {
                    return InternalCheckInterface(type, interfaceType, in_IgnoreCase, throwErreur);
                }
                else
                    throw new ClassUtilsException("CheckInterface ", "interfaceType non définie");
            }
            else
                throw new ClassUtilsException(STR_CheckInterface, "Type de class non définie");
        }
        #endregion

        #endregion


      

        #region ClassIs
        private const string STR_ClassIs = "ClassIs";

        public static bool ClassIs<T>(Type child) 
        {
            // ClassIs<T>(Type) and ClassIs<T>(object) pass typeof(T) as the parent type to the
            // matching non-generic overload.
            return ClassIs(typeof(T), child);
        }

        public static bool ClassIs<T>(object child)
        {
            return ClassIs(typeof(T), child);
        }

        /// <summary>
        /// Permet de connaître si le type <paramref name="objc"/> est de type associé au <paramref name="_TypeP"/>.<para></para>
        /// </summary>
        /// <param name="_TypeP">Type vérifier</param>
        /// <param name="objc">objet Fils</param>
        /// <returns></returns>
        public static bool ClassIs(Type _TypeP, object objc)
        {
            return _ClassUtils.ClassIs(_TypeP, objc);
        }

        public static bool ClassIs(Type _TypeP, Type _TypeC)
        {
            return _ClassUtils.ClassIs(_TypeP, _TypeC);
        }


        public static bool ClassIs(object objp, object objc)
        {
            // A null objp gives false without calling _ClassUtils. Otherwise the runtime type of
            // objp is used as the parent type.
            return Assigned(objp) && ClassIs(objp.GetType(), objc);
        }

        #endregion

        #region ConvertTo<T>(object data)
        private const string STR_ConvertTo = "ConvertTo";
        public static T ConvertTo<T>(object data)
        {
            try
            {
                // Unlike Cast<T>, null gets no special handling here. A null data with a
                // value-type T fails on unboxing, and the failure is wrapped with the
                // SR.ClassUtilsConversionFailed message.
                return (T)data;
            }
            catch (Exception En)
            {
                throw new ClassUtilsException(STR_ConvertTo, SR.ClassUtilsConversionFailed, En);
            }
        }


        #endregion

        #region CompareVersion

        /// <summary>
        /// Each helper compares a single component of the two versions and returns the sign of
        /// CompareTo: negative when vers1 is lower, zero when equal, positive when higher.
        /// </summary>
        public static int ToCompareVersion_Major(Version vers1, Version vers2)
        { return vers1.Major.CompareTo(vers2.Major); }
        public static int ToCompareVersion_Minor(Version vers1, Version vers2)
        { return vers1.Minor.CompareTo(vers2.Minor); }
        /// <summary>
        /// Version reports an unspecified Build or Revision as -1. Comparing 1.2 with 1.2.0
        /// therefore compares -1 with 0 and returns a negative value.
        /// </summary>
        public static int ToCompareVersion_Build(Version vers1, Version vers2)
        { return vers1.Build.CompareTo(vers2.Build); }
        public static int ToCompareVersion_Revision(Version vers1, Version vers2)
        { return vers1.Revision.CompareTo(vers2.Revision); }

        public static int CompareVersion(SignificantVersion in_CompareType, Version vers1, Version vers2)
        {
            return _ClassUtils.CompareVersion(in_CompareType, vers1, vers2);
        }

        public static int CompareVersionAssembly(Version vers, Type type, 
                                                 SignificantVersion significantVersion)
        {
            // A null type throws NullReferenceException here, before any version comparison takes
            // place.
            return CompareVersionAssembly(vers, type.Assembly, significantVersion);
        }

        public static int CompareVersionAssembly(Version vers, Assembly assembly, 
                                                 SignificantVersion significantVersion)
        {
            // The given version is the first operand and the assembly's version is the second. The
            // comparison runs in that order in _ClassUtils.CompareVersion, at the precision set by
            // significantVersion.
            return CompareVersion(significantVersion, vers, assembly.GetName().Version);
        }

        public static int CompareVersionAssembly(Version vers, Type type)
        {
            return CompareVersionAssembly(vers, type.Assembly);
        }

        public static int CompareVersionAssembly(Version vers, Assembly assembly)
        {
            // When no significance is passed in, it is read from the assembly through
            // StandardAttributeUtils.GetDefinedSignificantVersion before the comparison.
            SignificantVersion csV = StandardAttributeUtils.GetDefinedSignificantVersion(assembly);
            return CompareVersionAssembly(vers, assembly, csV);
        }
        #endregion
    }
}
