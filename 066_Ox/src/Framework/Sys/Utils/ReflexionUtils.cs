using System;
using System.Collections.Generic;
using System.Text;
using System.Reflection;
using System.Diagnostics;

using Resx = Ox.Framework.Sys.Ressources.SR;

namespace Ox.Framework.Sys.Utils
{
    /// <summary>
    /// Utilitaires de manipulation de la réflexion
    /// </summary>
    public static class ReflexionUtils
    {

        #region Constantes

        private const string cst_FrmtGeneric = "<{0}>";
        private const string cst_DefGenericType = "`1";
        private const string cst_FormatNameMethode = "{0}.{1}";
        private const string cst_FormatSigantureMethode = "({0})";
        private const string cst_FormatEmptySigantureMethode = "()"; 
        private const string cst_FormatParamMethode = "{0} {1},";//"String arglocale, Double argprix, String argtype"
        private const string frmt_MemberSignature = "{0}.{1}";
        private const string STR_MemberInfo = "memberInfo";
        private const string STR_Constant = "{0}.{1}";
        private const string STR_DestinationType = "destinationType";
        private const string STR_MethodBase = "methodBase";
        private const string SepFields = ".";

        #endregion

        #region Private Methods

        /// <summary>
        /// Test une classe pour savoir si elle possède un constructeur par défaut
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <param name="privateConstructor">True si privé</param>
        /// <returns>True si constructeur trouvé</returns>
        private static bool InnerHasDefaultConstructor(Type t,
                                                       bool privateConstructor)
        {
            // Every value type can be created without a declared constructor, so it counts as
            // having a default one.
            if (t.IsValueType)
            {
                return true;
            }

            BindingFlags bindingFlags =
                BindingFlags.Instance | BindingFlags.Public;

            if (privateConstructor)
            {
                bindingFlags |= BindingFlags.NonPublic;
            }

            // An empty Type array asks for the parameterless instance constructor only.
            return t.GetConstructor(bindingFlags,
                                    null,
                                    new Type[0],
                                    null) != null;
        }

        /// <summary>
        /// Indique si le type fournit est un type Nullable
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <returns>True si nullable</returns>
        private static bool InnerIsNullableType(Type t)
        {
            // Only a closed Nullable<T> matches. Reference types give false.
            return t.IsGenericType 
                && t.GetGenericTypeDefinition() == CachedTypeUtils.NullableTypeOf;
        }

        #endregion

        #region Public Methods


        /// <summary>
        /// Reads a property or field value. The instance may be null only for static members. An
        /// indexed property fails, because no index arguments are passed.
        /// </summary>
        public static object GetValue(object instance,
                                      MemberInfo memberInfo)
        {
            // Vérification de la non nullité de l'argument
            if (memberInfo == null)
            {
                throw new PRISATROArgNullException(STR_MemberInfo);
            }


            //memberInfo peut être un constructeur, un champ, un événement
            //ou une propriété.

            //Renvoi la valeur associée au champ/propriété représenté par memberInfo
            //Cela ne peux pas fonctionner pour un constructeur

            switch (memberInfo.MemberType)
            {
                // Members that hold no value are rejected with a not-implemented error. Kinds not
                // listed fall through to the argument error below.
                case MemberTypes.Constructor:
                case MemberTypes.Event:
                case MemberTypes.Method:
                case MemberTypes.TypeInfo:
                case MemberTypes.NestedType:
                case MemberTypes.Custom:
                case MemberTypes.All:
                    throw new PRISATRONotImplementedException(memberInfo.MemberType.ToString());

                case MemberTypes.Property:
                    return ((PropertyInfo)memberInfo).GetValue(instance, null);

                case MemberTypes.Field:
                    return ((FieldInfo)memberInfo).GetValue(instance);
            }


            throw new PRISATROArgumentException(memberInfo.MemberType.ToString());

        }

        /// <summary>
        /// Writes a property or field. The same member kinds as GetValue are rejected.
        /// </summary>
        public static void SetValue(object instance,
                                    MemberInfo memberInfo,
                                    object value)
        {
            // Vérification de la non nullité de l'argument
            if (memberInfo == null)
            {
                throw new PRISATROArgNullException(STR_MemberInfo);
            }

            switch (memberInfo.MemberType)
            {
                case MemberTypes.Constructor:
                case MemberTypes.Event:
                case MemberTypes.Method:
                case MemberTypes.TypeInfo:
                case MemberTypes.NestedType:
                case MemberTypes.Custom:
                case MemberTypes.All:
                    throw new PRISATRONotImplementedException(memberInfo.MemberType.ToString());

                //Affecte la valeur du champ ou de la propriété représenté par memberInfo
                //Cela ne peut pas fonctionner pour un événement
                case MemberTypes.Property:
                    ((PropertyInfo)memberInfo).SetValue(instance, value, null);
                    return;

                case MemberTypes.Field:
                    ((FieldInfo)memberInfo).SetValue(instance, value);
                    return;
            }

            throw new PRISATROArgumentException(memberInfo.MemberType.ToString());
        }

        /// <summary>
        /// Constructors and methods give their declaring type, not a return type. Events give their
        /// handler type.
        /// </summary>
        public static Type GetMemberType(MemberInfo memberInfo)
        {
            if (memberInfo == null)
            {
                throw new PRISATROArgNullException(STR_MemberInfo);
            }

            switch (memberInfo.MemberType)
            {
                case MemberTypes.Constructor:
                    return ((ConstructorInfo)memberInfo).DeclaringType;
                case MemberTypes.Event:
                    return ((EventInfo)memberInfo).EventHandlerType;
                case MemberTypes.Field:
                    return ((FieldInfo)memberInfo).FieldType;
                case MemberTypes.Method:
                    return ((MethodInfo)memberInfo).DeclaringType;
                case MemberTypes.Property:
                    return ((PropertyInfo)memberInfo).PropertyType;
                case MemberTypes.TypeInfo:
                case MemberTypes.NestedType:
                    return (Type)memberInfo;
                default:
                    throw new PRISATROArgumentException(memberInfo.MemberType.ToString());
            }
        }

        /// <summary>
        /// Level 0 means the caller of this method. The extra +1 skips this method's own frame. A
        /// level equal to FrameCount passes the check, but GetFrame then returns null and GetMethod
        /// throws.
        /// </summary>
        public static MethodBase GetTargetSite_MethodBase(int in_Niveau)
        {

            StackTrace st = new StackTrace();
            if (in_Niveau > st.FrameCount)
                throw new PRISATROIndexOutOfRangeException("in_Niveau");

            StackFrame sf = st.GetFrame(in_Niveau + 1);

            return sf.GetMethod();
        }

        public static PropertyInfo[] GetProperties(Type type,
                                                   BindingFlags binding,
                                                   MemberInfosAccess access)
        {
            PropertyInfo[] properties = type.GetProperties(binding);

            // Returns null, not an empty array, when the type has no matching properties.
            if (CollectionUtils.IsElementArray(properties))
            {
                // Do the user want a filter on properties (CanRead == true)
                bool filterCanRead = (access & MemberInfosAccess.CanRead) == MemberInfosAccess.CanRead;

                // Do the user want a filter on properties (CanWrite == true)
                bool filterCanWrite = (access & MemberInfosAccess.CanWrite) == MemberInfosAccess.CanWrite;


                List<PropertyInfo> propertiesInfos = 
                    new List<PropertyInfo>(properties.Length);

                // A property is kept unless it lacks an access required by the filter
                foreach (PropertyInfo pi in properties)
                {
                    // A property is kept only if it meets every required access. With no access
                    // flag set, all properties are kept.
                    if (!(!pi.CanRead & filterCanRead)
                        && !(!pi.CanWrite & filterCanWrite))
                    {
                        propertiesInfos.Add(pi);
                    }
                }

                return propertiesInfos.ToArray();
            }

            return null;
        }

        public static FieldInfo[] GetFields(Type type,
                                            BindingFlags binding,
                                            MemberInfosAccess access)
        {
            FieldInfo[] fields = type.GetFields(binding);

            if (CollectionUtils.IsElementArray(fields))
            {
                List<FieldInfo> fieldsInfos = new List<FieldInfo>(fields.Length);

                foreach (FieldInfo fi in fields)
                {
                    // When write access is asked for, readonly fields are dropped. Otherwise all
                    // fields are kept. An empty result gives null.
                    if ((      fi.IsInitOnly 
                        && ((access & MemberInfosAccess.CanWrite) == MemberInfosAccess.CanWrite)) == false)
                    {
                        fieldsInfos.Add(fi);
                    }
                }

                return fieldsInfos.ToArray();
            }

            return null;
        }


        /// <summary>
        /// Builds text such as "List&lt;Int32&gt; Ns.Type.Method(Int32 x)". The flags choose which
        /// parts appear and whether type names are full.
        /// </summary>
        internal static string GetTarget(MethodBase methodInfos, InfosTargetSite infosTagetSite)
        {
            StringBuilder sb = new StringBuilder();

            if ((infosTagetSite & InfosTargetSite.ReturnDescription) == InfosTargetSite.ReturnDescription)
            {
                // On ne peut pas avoir un type de retour dans le cas d'un constructeur
                if (methodInfos is MethodInfo)
                {
                    MethodInfo mi = (MethodInfo)methodInfos;
                    Type returnType = mi.ReturnType;

                    bool useFullNameType = (infosTagetSite & InfosTargetSite.ReturnDescriptionFullNameType) == InfosTargetSite.ReturnDescriptionFullNameType;

                    if (returnType.IsGenericType == false)
                    {
                        if (useFullNameType)
                        {
                            sb.Append(returnType.FullName);
                        }
                        else
                        {
                            sb.Append(returnType.Name);
                        }
                    }
                    else
                    {
                        Type genericDefType = returnType.GetGenericTypeDefinition();

                        string genericName;

                        if (useFullNameType)
                        {
                            genericName = genericDefType.FullName;
                        }
                        else
                        {
                            genericName = genericDefType.Name;
                        }

                        // Le caractère '`' à la fin d'un nom de générique définition est indésirable donc on factorise
                        genericName = genericName.Replace("`" + returnType.GetGenericArguments().Length.ToString(), ReflexionUtils.cst_FrmtGeneric);


                        // De la même manière on watch out les typages génériques au sein d'un type générique. C'est fun...
                        Type[] genericsTypes = returnType.GetGenericArguments();
                        string[] typeName = new string[genericsTypes.Length];

                        // Balayage de la liste des typages
                        int i = 0;
                        // Each argument name goes to its own slot of typeName.
                        foreach(Type genType in genericsTypes)
                        {
                            if (useFullNameType)
                            {
                                typeName[i] = genType.FullName;
                            }
                            else
                            {
                                 typeName[i] = genType.Name;
                            }
                            i++;
                        }

                        // Application au nom du type récupéré puis fai un sb.Append()
                        sb.AppendFormat(genericName, STRUtils.ArrayStringToString(typeName, ","));
                    }

                    // Fin de la signature
                    sb.Append(" ");
                }
            }

            if ((infosTagetSite & InfosTargetSite.FullNameDeclaringType) == InfosTargetSite.FullNameDeclaringType)
            {
                // The full declaring type name takes priority when both declaring-type flags are
                // set.
                sb.AppendFormat(ReflexionUtils.cst_FormatNameMethode, methodInfos.DeclaringType.FullName, methodInfos.Name);
            }
            else if ((infosTagetSite & InfosTargetSite.NameDeclaringType) == InfosTargetSite.NameDeclaringType)
            {
                sb.AppendFormat(ReflexionUtils.cst_FormatNameMethode, methodInfos.DeclaringType.Name, methodInfos.Name);
            }
            else
            {
                // Pas de déclaration de type en amont, seulement la méthode, son nom & sa signature
                sb.Append(methodInfos.Name);
            }

            // Si la signature doit être incluse dans le Target
            if ((infosTagetSite & InfosTargetSite.TargetSignature) == InfosTargetSite.TargetSignature)
            {
                if ((infosTagetSite & InfosTargetSite.TargetSignatureFullNameType) == InfosTargetSite.TargetSignatureFullNameType)
                {
                    sb.Append(GetMethodInfoSignature(methodInfos, true));
                }
                else
                {
                    sb.Append(GetMethodInfoSignature(methodInfos, false));
                }
            } 

            return sb.ToString();
        }

        /// <summary>
        /// Same frame rule as GetTargetSite_MethodBase: level 0 is the direct caller.
        /// </summary>
        public static MethodBase GetTargetSite(int in_Niveau)
        {
            StackTrace st = new StackTrace();

            if (in_Niveau > st.FrameCount)
                throw new PRISATROIndexOutOfRangeException("in_Niveau");

            StackFrame sf = st.GetFrame(in_Niveau + 1);

            return sf.GetMethod();
        }


        /// <summary>
        /// GetTarget is called here with the frame found one level deeper. Because the inner
        /// GetTargetSite adds its own frame, level 0 here resolves to this method.
        /// </summary>
        public static string GetTargetSite(int in_Niveau, InfosTargetSite infosTagetSite)
        {
            return GetTarget(ReflexionUtils.GetTargetSite(in_Niveau), infosTagetSite);
        }

        /// <summary>
        /// Gives "(Type name, ...)" or "()" when there are no parameters.
        /// </summary>
        private static string GetMethodInfoSignature(MethodBase in_Method, bool parametersFullNameType)
        {

            ParameterInfo[] prms = in_Method.GetParameters();

            //Signature méthode/paramètres
            StringBuilder signed = new StringBuilder();
            if (CollectionUtils.IsElementArray(prms))
            {
                string sName;
                
                // The number passed is only an initial capacity, not a length.
                StringBuilder prmsFmt = new StringBuilder(prms.Length + 1);
                foreach (ParameterInfo p in prms)
                {
                    if (parametersFullNameType)
                    {
                        sName = p.ParameterType.FullName;
                    }
                    else
                    {
                        sName = p.ParameterType.Name;
                    }

                    prmsFmt.AppendFormat(ReflexionUtils.cst_FormatParamMethode, sName, p.Name);
                }
                //String arglocale, Double argprix, String argtype
                
                signed.AppendFormat(ReflexionUtils.cst_FormatSigantureMethode, prmsFmt.ToString(0, prmsFmt.Length - 1));
            }
            else
            {
                signed.Append(ReflexionUtils.cst_FormatEmptySigantureMethode);
            }

            return signed.ToString();
        }



        /// <summary>
        /// Uses short type names for parameters.
        /// </summary>
        public static string GetSignature_MethodeInfo(MethodInfo in_Method)
        {
            return ReflexionUtils.GetSignature_MethodeInfo(in_Method, false);
        }

        /// <summary>
        /// prms is not used. The parameters are read again inside GetMethodInfoSignature.
        /// </summary>
        public static string GetSignature_BodyMethodeInfo(MethodBase in_Method, bool parametersFullNameType)
        {
            ParameterInfo[] prms = in_Method.GetParameters();

            StringBuilder b = new StringBuilder(in_Method.Name);
            b.Append(ReflexionUtils.GetMethodInfoSignature(in_Method, parametersFullNameType));

            return b.ToString();
        }

        /// <summary>
        /// Gives "Type.Method(params)" with the short declaring type name.
        /// </summary>
        public static string GetSignature_MethodeInfo(MethodBase in_Method, bool parametersFullNameType)
        {
            return STRUtils.Format(cst_FormatNameMethode, 
                                   in_Method.DeclaringType.Name,
                                   ReflexionUtils.GetSignature_BodyMethodeInfo(in_Method, parametersFullNameType));

        }

        public static string GetSignature_MethodeInfo(MethodBase methodBase,
                                                      InfosTargetSite infosTagetSite)
        {
            if (methodBase != null)
            {
                return GetTarget(methodBase, infosTagetSite);
            }
            else
            {
                throw new PRISATROArgNullException(STR_MethodBase);
            }
        }

        #endregion

        #region Type Helper methods

        /// <summary>
        /// Teste un type pour savoir si il peut être instancié
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <returns>True si le type peut être instancié par un constructeur public ou invoqué</returns>
        public static bool IsInstantiatableType(Type t)
        {
            if (t == null)
            {
                throw new PRISATROArgNullException(Resx.ReflexionUtils_tNotAssigned);
            }

            // Open generics, arrays, interfaces, abstract types and void cannot be created through
            // a parameterless constructor.
            if (t.IsAbstract 
                || t.IsInterface 
                || t.IsArray 
                || t.IsGenericTypeDefinition 
                || t == typeof(void))
            {
                return false;
            }

            if (!InnerHasDefaultConstructor(t, false))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Retourne  True si le type définit un constructeur par défaut, sinon false
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <param name="privateConstructor">Activer la recherche de constructeurs privés</param>
        /// <returns>true si le constructeur par défaut est trouvé sinon false</returns>
        public static bool HasDefaultConstructor(System.Type t,
                                                 bool privateConstructor)
        {
            if (t == null)
            {
                throw new PRISATROArgNullException(Resx.ReflexionUtils_tNotAssigned);
            }

            return InnerHasDefaultConstructor(t, privateConstructor);
        }

        /// <summary>
        /// Retourne  True si le type définit un constructeur par défaut public, sinon false
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <returns>true si le constructeur par défaut est trouvé sinon false</returns>
        public static bool HasDefaultConstructor(System.Type t)
        {
            return HasDefaultConstructor(t, false);
        }

        /// <summary>
        /// Gives false for reference types. A null t throws a NullReferenceException, not the
        /// argument error.
        /// </summary>
        public static bool IsValueTypeNullable(Type t)
        {
            if (!t.IsValueType)
            {
                return false;
            }

            return InnerIsNullableType(t);
        }


        /// <summary>
        /// Retourne True si le type est Nullable
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <returns>True si le type est nullable</returns>
        public static bool IsNullableType(Type t)
        {
            if (t == null)
            {
                throw new PRISATROArgNullException(Resx.ReflexionUtils_tNotAssigned);
            }

            return InnerIsNullableType(t);
        }

        /// <summary>
        /// Indique si le type est NULLABLE. Les types référence sont considérés comme des types nullables
        /// </summary>
        /// <param name="t">Type à tester</param>
        /// <returns>true si le type est nullable</returns>
        public static bool IsNullable(Type t)
        {
            if (t == null)
            {
                throw new PRISATROArgNullException(Resx.ReflexionUtils_tNotAssigned);
            }

            // Every reference type counts as nullable. A value type counts only when it is a
            // Nullable<T>.
            return !t.IsValueType ? true : InnerIsNullableType(t);
        }



        /// <summary>
        /// Retourne le type sous-jacent. System.Int32 pour System.Nullable< System.Int32>
        /// </summary>
        /// <param name="type">Type</param>
        /// <returns>Le type sous-jacent</returns>
        public static Type GetUnderlyingType(Type type)
        {
            // Non-nullable types are returned unchanged.
            return System.Nullable.GetUnderlyingType(type) ?? type;
        }

        /// <summary>
        /// Converceur pour le propertySaver
        /// </summary>
        /// <param name="value">Valeur saisie par l'utilisateur</param>
        /// <param name="destinationType">Type de la propriété</param>
        /// <returns>Retourne la valeur à passer dans SetValue</returns>
        public static object Converter(object value,
                                       Type destinationType)
        {
            // A null value is returned as is for any destination type, so a null sent to a value
            // type only fails later, when it is set.
            if (destinationType == null)
            {
                throw new PRISATROArgNullException(STR_DestinationType);
            }

            object returnValue = value;

            if (returnValue != null)
            {

                if (InnerIsNullableType(destinationType))
                {
                    Type udt = GetUnderlyingType(destinationType);

                    // ChangeType needs value to be IConvertible and throws when it cannot convert.
                    // Wrapping the result in Nullable<T> boxes it back to the bare T value.
                    returnValue = Convert.ChangeType(value, udt);
                    returnValue = Activator.CreateInstance(CachedTypeUtils.NullableTypeOf.MakeGenericType(udt), returnValue);
                }
                else
                {
                    returnValue = Convert.ChangeType(value, destinationType);
                }

            }

            return returnValue;
        }

        #endregion




    }
}
