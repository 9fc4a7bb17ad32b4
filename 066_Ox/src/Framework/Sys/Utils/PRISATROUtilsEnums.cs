/*
 * Enumerations that select file date fields, type comparison modes, copy behaviour, file error
 * kinds, exception members to print, target-site details and regex include or exclude modes; in
 * several flag enums, composite members contain the bits of simpler ones.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
    [Serializable]
    [Flags]
    public enum CompareDateTimeFileInfo
    {
        CreationTime = 1,
        LastAccessTime = 2,
        LastWriteTime = 4,
        /// <summary>
        /// Default is 5, which is CreationTime (1) plus LastWriteTime (4); All is 255, every bit of
        /// the low byte.
        /// </summary>
        Default = 5,
        All = 255,
    }

    public enum CompareTypeBy
    {
        Instance = 0,
        Name = 1,
        FullName = 2,
        AssemblyQualifiedName = 3,
    }

    public enum CopyFileMode
    {
        NoOverwrite = 0,
        OverwriteIsNotReadOnly = 1,
        OverwriteIsReadOnly = 2,
    }

    /// <summary>
    /// Each error kind is its own power of two, with None at 0.
    /// </summary>
    [Serializable]
    public enum ErrorFileMode
    {
        PathFileNull = 1,
        PathFileEmpty = 2,
        PathFileNotSupported = 4,
        FileNotFound = 8,
        FileAlreadyExists = 16,
        DirectoryNotFound = 32,
        UnauthorizedAccess = 64,
        SecurityError = 128,
        PathTooLong = 256,
        FileModeError = 512,
        IOError = 1024,
        Unknow = 2048,
        None = 0,
    }

    [Serializable]
    public enum ExceptionFindMember
    {
        TypeName = 0,
        TypeFullName = 1,
        AssemblyName = 2,
        AssemblyFullName = 3,
        Message = 4,
        Stack = 5,
        HelperLink = 6,
        Source = 7,
        TargetSiteName = 8,
        TargetSiteNameTypeName = 9,
        TargetSiteNameTypeFullName = 10,
        TargetSiteNameSignature = 11,
        TargetSiteNameSignatureFullNameType = 12,
    }

    [Serializable]
    [Flags]
    public enum ExceptionMemberToString
    {
        ExceptionTypeName = 1,
        /// <summary>
        /// Composite members contain simpler bits: ExceptionTypeFullName is 3, so it includes
        /// ExceptionTypeName (1), and ExceptionAssemblyFullName is 12, which includes
        /// ExceptionAssemblyName (4).
        /// </summary>
        ExceptionTypeFullName = 3,
        ExceptionAssemblyName = 4,
        ExceptionAssemblyFullName = 12,
        Message = 16,
        Stack = 32,
        HelperLink = 64,
        Source = 128,
        TargetSiteName = 256,
        /// <summary>
        /// TargetSiteNameTypeName is 768, which is TargetSiteName (256) plus 512;
        /// TargetSiteNameTypeFullName is 1792, which adds 1024 on top of that.
        /// </summary>
        TargetSiteNameTypeName = 768,
        TargetSiteNameTypeFullName = 1792,
        TargetSiteNameSignature = 2304,
        TargetSiteNameSignatureFullNameType = 6400,
        IncludeNumException = 4096,
    }

    public enum FormatStringEnum
    {
        G = 0,
        X = 1,
        D = 2,
        F = 3,
    }

    [Serializable]
    [Flags]
    public enum GetFileMethod
    {
        /// <summary>
        /// New is 0 and has no bit of its own; Default equals Update (1), and All is Update plus
        /// Delete (3).
        /// </summary>
        New = 0,
        Update = 1,
        Delete = 2,
        Default = 1,
        All = 3,
    }

    [Serializable]
    [Flags]
    public enum InfosTargetSite
    {
        /// <summary>
        /// NameDeclaringType (3) lies within FullNameDeclaringType (7), and TargetSignature (9)
        /// lies within TargetSignatureFullNameType (25).
        /// </summary>
        NameDeclaringType = 3,
        FullNameDeclaringType = 7,
        TargetSignature = 9,
        TargetSignatureFullNameType = 25,
        ReturnDescription = 32,
        ReturnDescriptionFullNameType = 96,
    }

    [Serializable]
    [Flags]
    public enum MemberInfosAccess
    {
        None = 0,
        CanRead = 1,
        CanWrite = 2,
        All = 3,
    }

    public enum PatternFindRegexOption
    {
        Include = 0,
        Exclude = 1,
        IncludeAndExclude = 2,
    }

    [Serializable]
    [Flags]
    public enum SavFileInformations
    {
        None = 0,
        CreationTime = 1,
        /// <summary>
        /// LastWriteTime is 4 and LastAccessTime is 2, so Default (5) means creation plus last
        /// write, the same bits as CompareDateTimeFileInfo.Default.
        /// </summary>
        LastWriteTime = 4,
        LastAccessTime = 2,
        Default = 5,
        All = 7,
    }

    [Flags]
    public enum TypeCompareDateTime
    {
        Annee = 1,
        Mois = 2,
        Jour = 4,
        Heure = 8,
        Minute = 16,
        Seconde = 32,
        MilliSeconde = 64,
        /// <summary>
        /// CompareDate (7) covers year, month and day; CompareTime (24) covers hour and minute; the
        /// P forms add seconds, giving 56 and 63.
        /// </summary>
        CompareDate = 7,
        CompareTime = 24,
        CompareTimeP = 56,
        CompareDateTime = 31,
        CompareDateTimeP = 63,
    }
}
