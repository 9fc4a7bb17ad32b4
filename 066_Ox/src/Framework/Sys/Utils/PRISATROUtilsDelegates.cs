/*
 * Callback signatures for comparing files by chosen date parts, writing exception members or
 * numbers into a template, and filtering items.
 */
using System;
using System.IO;

namespace Ox.Framework.Sys.Utils
{
    internal delegate int CompareDateTimeFileHandler(FileInfo file1, FileInfo file2, TypeCompareDateTime compareToDateTime);

    public delegate bool CompareFileInfo(FileInfo file1, FileInfo file2);

    /// <summary>
    /// MemberToString is a flags value, so one call can request several exception members.
    /// </summary>
    public delegate string GetMemberExceptionHandler(IFormatProvider provider, string template, Exception exception, ExceptionMemberToString MemberToString);

    public delegate string GetNumberExceptionHandler(IFormatProvider provider, string template, int value);

    public delegate bool PRISATROFilterHandler<T>(T item);
}
