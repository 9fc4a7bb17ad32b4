/*
 * Turns a directory description into a DirectoryInfo, a Uri or a FileSystemWatcher, which can
 * optionally be filtered by a file pattern.
 */
using System;
using System.IO;

namespace Ox.Framework.Sys.OxIO
{
    public interface IITCProxyDirInfo
    {
        bool IsPersistant { get; }

        DirectoryInfo GetDirectoryInfo(IITCDirInfo in_DirInfo);
        FileSystemWatcher GetFileSystemWatcher(IITCDirInfo in_DirInfo);
        FileSystemWatcher GetFilterFileSystemWatcher(IITCDirInfo in_DirInfo, string in_PaternFiltre);
        Uri GetUri(IITCDirInfo in_DirInfo);
    }
}
