// Written from the callers in this part (the original files are missing): the string,
// collection, type, assembly, error, file and enum helpers of the framework.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;
using Ox.Framework.Sys.Utils.Classes;

namespace Ox.Framework.Sys.Utils
{
    public static class STRUtils
    {
        public static bool IsNullOrEmpty(this string value)
        {
            return string.IsNullOrEmpty(value);
        }

        public static bool IsNullOrWhiteSpace(this string value)
        {
            return string.IsNullOrWhiteSpace(value);
        }

        public static bool IsNullOrEmptyOrWhiteSpace(string value)
        {
            return string.IsNullOrWhiteSpace(value);
        }

        public static string Format(string format, params object[] args)
        {
            return string.Format(CultureInfo.CurrentCulture, format, args);
        }

        public static string Format(IFormatProvider provider, string format, params object[] args)
        {
            return string.Format(provider, format, args);
        }

        /// <summary>Trims the value; null gives an empty string.</summary>
        public static string Trim(string value)
        {
            return value == null ? string.Empty : value.Trim();
        }

        public static string UpperCase(string value)
        {
            return value == null ? string.Empty : value.ToUpperInvariant();
        }

        public static string LowerCase(string value)
        {
            return value == null ? string.Empty : value.ToLowerInvariant();
        }

        public static string TrimUpperCase(string value)
        {
            return UpperCase(Trim(value));
        }

        /// <summary>Removes the given characters from both ends of the value.</summary>
        public static string TrimSpe(string value, string chars)
        {
            if (value == null)
                return string.Empty;
            return string.IsNullOrEmpty(chars) ? value.Trim() : value.Trim(chars.ToCharArray());
        }

        public static string IntToStr(int value)
        {
            return value.ToString(CultureInfo.InvariantCulture);
        }

        public static string ArrayStringToString(string[] values, char separator)
        {
            return values == null ? string.Empty : string.Join(separator.ToString(), values);
        }

        /// <summary>The values joined by commas.</summary>
        public static string ArrayStringToString(string[] values)
        {
            return ArrayStringToString(values, ',');
        }

        public static string ArrayStringToString(string[] values, string separator)
        {
            return values == null ? string.Empty : string.Join(separator ?? string.Empty, values);
        }

        public static bool Contains(string value, string part)
        {
            return value != null && part != null && value.IndexOf(part, StringComparison.Ordinal) >= 0;
        }

        public static bool ContainsIgnoreCase(string value, string part)
        {
            return value != null && part != null && value.IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0;
        }

        /// <summary>Whether two texts are the same, case ignored.</summary>
        public static bool IdemTEXT(string value1, string value2)
        {
            return string.Equals(value1, value2, StringComparison.OrdinalIgnoreCase);
        }

        public static string ByteToString(byte[] bytes, Encoding encoding)
        {
            if (bytes == null)
                return string.Empty;
            return (encoding ?? Encoding.Default).GetString(bytes);
        }

        /// <summary>The parts of the text between the separators.</summary>
        public static string[] StringToArrayString(string value, char separator)
        {
            return value == null ? new string[0] : value.Split(separator);
        }

        public static string[] StringToArrayString(string value, string separator)
        {
            return StringToArrayString(value, separator, StringSplitOptions.None, false);
        }

        public static string[] StringToArrayString(string value, string separator, StringSplitOptions options)
        {
            return StringToArrayString(value, separator, options, false);
        }

        /// <summary>The parts of the text between the separators, the separator matched ignoring case or not.</summary>
        public static string[] StringToArrayString(string value, string separator, StringSplitOptions options, bool ignoreCase)
        {
            if (value == null)
                return new string[0];
            if (string.IsNullOrEmpty(separator))
                return new string[] { value };
            string[] parts = Regex.Split(value, Regex.Escape(separator), ignoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
            if (options != StringSplitOptions.RemoveEmptyEntries)
                return parts;
            List<string> kept = new List<string>();
            foreach (string part in parts)
                if (part.Length > 0)
                    kept.Add(part);
            return kept.ToArray();
        }

        /// <summary>The number written in the text (invariant culture).</summary>
        public static int StrToInt(string value)
        {
            return int.Parse(value.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture);
        }

        /// <summary>Whether the text is made of digits only.</summary>
        public static bool IsOnlyNumber(string value)
        {
            if (string.IsNullOrEmpty(value))
                return false;
            foreach (char c in value)
                if (c < '0' || c > '9')
                    return false;
            return true;
        }

        /// <summary>The text trimmed, null for null.</summary>
        public static string CleanString(string value)
        {
            return value == null ? null : value.Trim();
        }

        /// <summary>The text with every occurrence of oldValue replaced.</summary>
        public static string StringReplace(string value, string oldValue, string newValue, bool ignoreCase)
        {
            return StringReplace(value, oldValue, newValue, ignoreCase ? TTypeReplace.tr_IgnoreCase : TTypeReplace.tr_None);
        }

        public static string StringReplace(string value, string oldValue, string newValue, TTypeReplace typeReplace)
        {
            if (string.IsNullOrEmpty(value) || string.IsNullOrEmpty(oldValue))
                return value;
            string pattern = Regex.Escape(oldValue);
            if ((typeReplace & TTypeReplace.tf_MotEntier) == TTypeReplace.tf_MotEntier)
                pattern = @"\b" + pattern + @"\b";
            RegexOptions options = (typeReplace & TTypeReplace.tr_IgnoreCase) == TTypeReplace.tr_IgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None;
            return Regex.Replace(value, pattern, (newValue ?? string.Empty).Replace("$", "$$"), options);
        }

        public static string StringReplaceIgnoreCase(string value, string oldValue, string newValue)
        {
            return StringReplace(value, oldValue, newValue, TTypeReplace.tr_IgnoreCase);
        }

        /// <summary>The index of the first occurrence of the part, case ignored; -1 when absent.</summary>
        public static int PosIgnoreCase(string value, string part)
        {
            if (value == null || part == null)
                return -1;
            return value.IndexOf(part, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>The text without the count characters from index.</summary>
        public static string Delete(string value, int index, int count)
        {
            return value.Remove(index, Math.Min(count, value.Length - index));
        }
    }

    internal static class _STRUtils
    {
        internal static bool IsNullOrWhiteSpace(string value)
        {
            return string.IsNullOrWhiteSpace(value);
        }
    }

    public static class CollectionUtils
    {
        public static bool IsElementArray(Array array)
        {
            return array != null && array.Length > 0;
        }

        public static bool IsElementArray<T>(T[] array)
        {
            return array != null && array.Length > 0;
        }

        public static bool IsElementListe(ICollection list)
        {
            return list != null && list.Count > 0;
        }

        public static T[] EmptyArray<T>()
        {
            return new T[0];
        }

        public static T[] NewArray<T>(params T[] items)
        {
            return items ?? new T[0];
        }

        /// <summary>The items as an array of T.</summary>
        public static T[] CopyToArray<T>(this IEnumerable collection)
        {
            if (collection == null)
                return new T[0];
            List<T> list = new List<T>();
            foreach (object item in collection)
                list.Add((T)item);
            return list.ToArray();
        }

        public static T[] CopyToArray<T>(IEnumerable<T> collection)
        {
            return collection == null ? new T[0] : new List<T>(collection).ToArray();
        }

        public static T[] ListToArray<T>(IEnumerable list)
        {
            return CopyToArray<T>(list);
        }

        public static T[] ListToArray<T>(IEnumerable<T> list)
        {
            return list == null ? new T[0] : new List<T>(list).ToArray();
        }

        /// <summary>Disposes every item that is disposable.</summary>
        public static void DisposeAll(IEnumerable items)
        {
            if (items == null)
                return;
            ArrayList list = new ArrayList();
            foreach (object item in items)
                list.Add(item);
            foreach (object item in list)
            {
                IDisposable disposable = item as IDisposable;
                if (disposable != null)
                    disposable.Dispose();
            }
        }

        public static void DisposeAll<T>(IEnumerable<T> items)
        {
            DisposeAll((IEnumerable)items);
        }

        public static void DisposeAll<T>(this List<T> items)
        {
            DisposeAll((IEnumerable)items);
        }

        public static void DisposeAll<T>(this T[] items)
        {
            DisposeAll((IEnumerable)items);
        }

        /// <summary>Disposes the items of the list and empties it.</summary>
        public static void ClearAndDispose<T>(this List<T> list)
        {
            if (list == null)
                return;
            DisposeAll((IEnumerable)list);
            list.Clear();
        }

        /// <summary>Disposes the items of the list that kept does not hold (the same objects), and
        /// empties it; a null kept disposes them all.</summary>
        public static void ClearAndDispose<T>(this List<T> list, T[] kept)
        {
            if (list == null)
                return;
            if (kept != null)
                list.RemoveAll(item => Array.Exists(kept, k => ReferenceEquals(k, item)));
            ClearAndDispose(list);
        }

        /// <summary>The items cast to TOut.</summary>
        public static TOut[] ArrayCast<TIn, TOut>(this TIn[] items) where TIn : TOut
        {
            if (items == null)
                return null;
            TOut[] result = new TOut[items.Length];
            for (int i = 0; i < items.Length; i++)
                result[i] = items[i];
            return result;
        }

        /// <summary>The items cast back to their class TOut.</summary>
        public static TOut[] ArrayCastSet<TIn, TOut>(TIn[] items) where TOut : TIn
        {
            if (items == null)
                return null;
            TOut[] result = new TOut[items.Length];
            for (int i = 0; i < items.Length; i++)
                result[i] = (TOut)items[i];
            return result;
        }
    }

    public static class CachedTypeUtils
    {
        public static readonly Type NullableTypeOf = typeof(Nullable<>);
    }

    public static class TypeUtils
    {
        public static Type GetType(string fullNameType, bool throwOnError, bool ignoreCase)
        {
            return AssemblyUtils.Provider.GetType(fullNameType, throwOnError, ignoreCase);
        }

        /// <summary>The type of this name, searched in the loaded assemblies too.</summary>
        public static Type GetTypeCharge(string fullNameType, bool throwOnError, bool ignoreCase)
        {
            return AssemblyUtils.Provider.GetTypeCharge(fullNameType, throwOnError, ignoreCase);
        }

        /// <summary>The definition of the type (kind, database type, default value).</summary>
        public static IDefinitionType Get_DefinitionType(Type type)
        {
            return new PRISATRODefinitionType(type);
        }

        public static object CreateInstanceWithReflectionPermission(Type type)
        {
            if (type == null)
                throw new PRISATROArgNullException("type");
            return Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, null, null);
        }
    }

    /// <summary>Finds the assemblies and types of the application domain.</summary>
    internal sealed class DefaultAssemblyProvider : IITCAssemblyProvider
    {
        public Assembly[] GetAssemblies()
        {
            return AppDomain.CurrentDomain.GetAssemblies();
        }

        public Assembly GetEntryAssembly()
        {
            return Assembly.GetEntryAssembly() ?? Assembly.GetCallingAssembly();
        }

        public Assembly Load(string assemblyName)
        {
            return FindAssembly(assemblyName) ?? Assembly.Load(assemblyName);
        }

        public Assembly Load(AssemblyName assemblyName)
        {
            return FindAssembly(assemblyName) ?? Assembly.Load(assemblyName);
        }

        public AssemblyName GetAssemblyName(string assemblyName)
        {
            return new AssemblyName(assemblyName);
        }

        public Assembly GetAssembly(Type assemblyType)
        {
            return assemblyType == null ? null : assemblyType.Assembly;
        }

        public Type GetType(string fullNameTypeAndAssembly, bool throwOnError, bool ignoreCase)
        {
            if (string.IsNullOrEmpty(fullNameTypeAndAssembly))
            {
                if (throwOnError)
                    throw new PRISATROArgNullException("fullNameTypeAndAssembly");
                return null;
            }
            return Type.GetType(fullNameTypeAndAssembly, throwOnError, ignoreCase);
        }

        public Type FindTypeInAssembly(Assembly assembly, string typeName, bool throwOnError, bool ignoreCase)
        {
            if (assembly == null)
                throw new PRISATROArgNullException("assembly");
            return assembly.GetType(typeName, throwOnError, ignoreCase);
        }

        public Type GetTypeWithReflectionPermission(string typeString, bool throwOnError, bool ignoreCase)
        {
            return GetType(typeString, throwOnError, ignoreCase);
        }

        public Type GetTypeCharge(string typeName, bool throwOnError, bool ignoreCase)
        {
            Type type = GetType(typeName, false, ignoreCase);
            if (type != null || string.IsNullOrEmpty(typeName))
            {
                if (type == null && throwOnError)
                    throw new PRISATROArgNullException("typeName");
                return type;
            }
            // "Type, Assembly": only the type part is searched in the loaded assemblies.
            string name = typeName.Split(',')[0].Trim();
            foreach (Assembly assembly in GetAssemblies())
            {
                type = assembly.GetType(name, false, ignoreCase);
                if (type != null)
                    return type;
            }
            if (throwOnError)
                throw new TypeLoadException("Type not found: " + typeName);
            return null;
        }

        public Assembly FindAssembly(AssemblyName in_AssembyName)
        {
            if (in_AssembyName == null)
                return null;
            foreach (Assembly assembly in GetAssemblies())
            {
                if (AssemblyName.ReferenceMatchesDefinition(in_AssembyName, assembly.GetName()))
                    return assembly;
            }
            return null;
        }

        public Assembly FindAssembly(string fullNameAssembly)
        {
            if (string.IsNullOrEmpty(fullNameAssembly))
                return null;
            foreach (Assembly assembly in GetAssemblies())
            {
                if (string.Equals(assembly.FullName, fullNameAssembly, StringComparison.OrdinalIgnoreCase)
                    || string.Equals(assembly.GetName().Name, fullNameAssembly, StringComparison.OrdinalIgnoreCase))
                    return assembly;
            }
            return null;
        }
    }

    public static class AssemblyUtils
    {
        private static IITCAssemblyProvider provider = new DefaultAssemblyProvider();

        public static IITCAssemblyProvider Provider
        {
            get { return provider; }
            set
            {
                if (value == null)
                    throw new PRISATROArgNullException("value");
                provider = value;
            }
        }

        public static Assembly[] GetAssemblies()
        {
            return Provider.GetAssemblies();
        }

        public static Assembly GetEntryAssembly()
        {
            return Provider.GetEntryAssembly();
        }

        public static Assembly Load(string assemblyName)
        {
            return Provider.Load(assemblyName);
        }

        public static Assembly Load(AssemblyName assemblyName)
        {
            return Provider.Load(assemblyName);
        }
    }

    public static class ErreursUtils
    {
        /// <summary>The innermost exception.</summary>
        public static Exception FindInnerException(Exception error)
        {
            Exception current = error;
            while (current != null && current.InnerException != null)
                current = current.InnerException;
            return current;
        }

        /// <summary>
        /// The first exception, from the outer one inwards, whose type is one of the given
        /// types (or derives from one); null when there is none.
        /// </summary>
        public static Exception FindInnerException(Exception error, Type[] types)
        {
            return FindInnerException(error, null, types);
        }

        /// <summary>As FindInnerException(error, types), with the value to give when none is found.</summary>
        public static Exception FindInnerException(Exception error, Exception defaultValue, Type[] types)
        {
            for (Exception current = error; current != null; current = current.InnerException)
            {
                if (types != null)
                {
                    foreach (Type type in types)
                    {
                        if (type != null && type.IsInstanceOfType(current))
                            return current;
                    }
                }
            }
            return defaultValue;
        }

        public static string ExceptionToString(Exception error)
        {
            return ExceptionToString(error, ExceptionMemberToString.ExceptionTypeFullName | ExceptionMemberToString.Message | ExceptionMemberToString.Stack);
        }

        /// <summary>The members of the exception (and of its inner ones) that the flags name, one per line.</summary>
        public static string ExceptionToString(Exception error, ExceptionMemberToString members)
        {
            if (error == null)
                return string.Empty;
            StringBuilder builder = new StringBuilder();
            int depth = 0;
            for (Exception current = error; current != null; current = current.InnerException)
            {
                if (depth > 0)
                    builder.AppendLine();
                if (Has(members, ExceptionMemberToString.IncludeNumException))
                    builder.AppendLine("[" + depth + "]");
                if (Has(members, ExceptionMemberToString.ExceptionTypeFullName))
                    builder.AppendLine(current.GetType().FullName);
                else if (Has(members, ExceptionMemberToString.ExceptionTypeName))
                    builder.AppendLine(current.GetType().Name);
                if (Has(members, ExceptionMemberToString.ExceptionAssemblyFullName))
                    builder.AppendLine(current.GetType().Assembly.FullName);
                else if (Has(members, ExceptionMemberToString.ExceptionAssemblyName))
                    builder.AppendLine(current.GetType().Assembly.GetName().Name);
                if (Has(members, ExceptionMemberToString.Message))
                    builder.AppendLine(current.Message);
                if (Has(members, ExceptionMemberToString.Source) && current.Source != null)
                    builder.AppendLine(current.Source);
                if (Has(members, ExceptionMemberToString.HelperLink) && current.HelpLink != null)
                    builder.AppendLine(current.HelpLink);
                if (Has(members, ExceptionMemberToString.TargetSiteName) && current.TargetSite != null)
                    builder.AppendLine(current.TargetSite.Name);
                if (Has(members, ExceptionMemberToString.Stack) && current.StackTrace != null)
                    builder.AppendLine(current.StackTrace);
                depth++;
            }
            return builder.ToString().TrimEnd();
        }

        private static bool Has(ExceptionMemberToString value, ExceptionMemberToString flag)
        {
            return (value & flag) == flag;
        }
    }

    public static class ComponentUtils
    {
        public static bool IsDesignMode(IComponent component)
        {
            return component != null && component.Site != null && component.Site.DesignMode;
        }
    }

    public static class DateUtils
    {
        /// <summary>The current date and time as a file name part: yyyyMMdd_HHmmss_fff.</summary>
        public static string NowTemplateDateTimeFileLong()
        {
            return DateTime.Now.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture);
        }

        /// <summary>Today, at midnight.</summary>
        public static DateTime Aujourdhui()
        {
            return DateTime.Today;
        }

        /// <summary>
        /// Compares two dates on the parts in the mask only (for example CompareDate: year, month
        /// and day); -1, 0 or 1.
        /// </summary>
        public static int CompareDateTime(TypeCompareDateTime parts, DateTime value1, DateTime value2)
        {
            int[][] values = new int[][]
            {
                new int[] { (int)TypeCompareDateTime.Annee, value1.Year, value2.Year },
                new int[] { (int)TypeCompareDateTime.Mois, value1.Month, value2.Month },
                new int[] { (int)TypeCompareDateTime.Jour, value1.Day, value2.Day },
                new int[] { (int)TypeCompareDateTime.Heure, value1.Hour, value2.Hour },
                new int[] { (int)TypeCompareDateTime.Minute, value1.Minute, value2.Minute },
                new int[] { (int)TypeCompareDateTime.Seconde, value1.Second, value2.Second },
                new int[] { (int)TypeCompareDateTime.MilliSeconde, value1.Millisecond, value2.Millisecond },
            };
            foreach (int[] v in values)
            {
                if (((int)parts & v[0]) == 0)
                    continue;
                if (v[1] != v[2])
                    return v[1] < v[2] ? -1 : 1;
            }
            return 0;
        }
    }

    public static class DirUtils
    {
        /// <summary>The directory name ended by a directory separator.</summary>
        public static string CompleteDirName(string dirName)
        {
            if (string.IsNullOrEmpty(dirName))
                return string.Empty;
            char last = dirName[dirName.Length - 1];
            if (last == Path.DirectorySeparatorChar || last == Path.AltDirectorySeparatorChar)
                return dirName;
            return dirName + Path.DirectorySeparatorChar;
        }

        /// <summary>Whether the directory is the reference one or lies under it.</summary>
        public static bool IncludeDirectory(string refDirectory, string directory)
        {
            if (string.IsNullOrEmpty(refDirectory) || string.IsNullOrEmpty(directory))
                return false;
            string reference = CompleteDirName(Path.GetFullPath(refDirectory));
            string path = CompleteDirName(Path.GetFullPath(Path.Combine(refDirectory, directory)));
            return path.StartsWith(reference, StringComparison.OrdinalIgnoreCase);
        }

        public static bool Exists(string dirName)
        {
            return !string.IsNullOrEmpty(dirName) && Directory.Exists(dirName);
        }

        public static void CreateDirectory(string dirName)
        {
            Directory.CreateDirectory(dirName);
        }
    }

    public static class FilesUtils
    {
        public static bool Exists(string fileName)
        {
            return !string.IsNullOrEmpty(fileName) && File.Exists(fileName);
        }

        public static string ExtractFileName(string fileName)
        {
            return Path.GetFileName(fileName);
        }

        public static string ExtractDirFileName(string fileName)
        {
            return Path.GetDirectoryName(fileName);
        }

        /// <summary>The extension with its dot (".png"), empty when there is none.</summary>
        public static string ExtractExtFileName(string fileName)
        {
            string ext = Path.GetExtension(fileName);
            return ext ?? string.Empty;
        }

        public static string ChangeExtention(string fileName, string extension)
        {
            return Path.ChangeExtension(fileName, extension);
        }

        public static string GetFileVersion(string fileName)
        {
            return System.Diagnostics.FileVersionInfo.GetVersionInfo(fileName).FileVersion;
        }

        /// <summary>Opens the file; with catchError the error is kept instead of thrown.</summary>
        public static GetFileStream NewFileStream(string fileName, FileMode mode, FileAccess access, bool catchError)
        {
            if (!catchError)
                return new GetFileStream(new FileStream(fileName, mode, access));
            return GetFileStream.Open(fileName, mode, access);
        }

        public static string ExtractFileNameSansExt(string fileName)
        {
            return Path.GetFileNameWithoutExtension(fileName);
        }
    }

    public static class RegexUtils
    {
        private static readonly Regex EMail = new Regex(@"^[^@\s]+@[^@\s]+\.[^@\s]+$", RegexOptions.Compiled);

        public static bool IsValidEMailAddress(string value)
        {
            return !string.IsNullOrEmpty(value) && EMail.IsMatch(value);
        }

        public static bool IsValideHttpAdress(string value)
        {
            Uri uri;
            return Uri.TryCreate(value, UriKind.Absolute, out uri) && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps);
        }

        /// <summary>A valid address of at most maxLength characters.</summary>
        public static bool IsValidEMailAddress(string value, int maxLength)
        {
            return IsValidEMailAddress(value) && value.Length <= maxLength;
        }
    }

    public static class EnumUtils
    {
        public static string EnumToString<T>(T value, FormatStringEnum format, bool localize)
        {
            return EnumToString(typeof(T), value, format, localize);
        }

        /// <summary>
        /// The enum value as text in the given format; localized, the EnumDescription of the
        /// member is given when it has one.
        /// </summary>
        public static string EnumToString(Type enumType, object value, FormatStringEnum format, bool localize)
        {
            if (enumType == null)
                throw new PRISATROArgNullException("enumType");
            if (localize)
            {
                string name = Enum.GetName(enumType, value);
                if (name != null)
                {
                    FieldInfo field = enumType.GetField(name);
                    EnumDescriptionAttribute description = field == null ? null : (EnumDescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(EnumDescriptionAttribute));
                    if (description != null)
                        return description.Description;
                }
            }
            return Enum.Format(enumType, value, format.ToString());
        }

        public static bool IsEnumDefinie(Type enumType, object value)
        {
            return enumType != null && value != null && Enum.IsDefined(enumType, value);
        }
    }

    public static class RessourceUtils
    {
        /// <summary>The resource string, or the name itself when the resource has none.</summary>
        public static string GetString(ResourceManager manager, string name, CultureInfo culture)
        {
            if (manager == null)
                throw new PRISATROArgNullException("manager");
            string value = manager.GetString(name, culture);
            return value ?? name;
        }
    }

    /// <summary>The folders of the current user.</summary>
    public static class UserCourant
    {
        public static string Dir_ApplicationData()
        {
            return DirUtils.CompleteDirName(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData));
        }

        public static string Dir_LocalApplicationData()
        {
            return DirUtils.CompleteDirName(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData));
        }
    }

    /// <summary>The folders shared by all users.</summary>
    public static class AllUsersUtils
    {
        public static string Dir_CommonApplicationData()
        {
            return DirUtils.CompleteDirName(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData));
        }

        public static string Dir_Temp()
        {
            return DirUtils.CompleteDirName(Path.GetTempPath());
        }
    }

    public static class RuntimeUtils
    {
        public static void Collect()
        {
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }
    }
}

namespace Ox.Framework.Sys.Utils
{
    public static class PathUtils
    {
        /// <summary>Whether the text can be used as a path (no invalid character, not too long).</summary>
        public static bool IsValidPath(string path)
        {
            if (string.IsNullOrEmpty(path) || path.IndexOfAny(Path.GetInvalidPathChars()) >= 0)
                return false;
            try
            {
                Path.GetFullPath(path);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Whether the text can be used as a file name.</summary>
        public static bool IsValidFile(string fileName)
        {
            return !string.IsNullOrEmpty(fileName) && fileName.IndexOfAny(Path.GetInvalidFileNameChars()) < 0;
        }
    }

    public static class ShellCmdUtils
    {
        /// <summary>Opens the file (or URI) with the program the system gives it; the error, or null.</summary>
        public static Exception ExecuteOpenFile(string fileName, string arguments)
        {
            try
            {
                System.Diagnostics.ProcessStartInfo info = new System.Diagnostics.ProcessStartInfo(fileName);
                if (!string.IsNullOrEmpty(arguments))
                    info.Arguments = arguments;
                info.UseShellExecute = true;
                System.Diagnostics.Process.Start(info);
                return null;
            }
            catch (Exception error)
            {
                return error;
            }
        }
    }
}
