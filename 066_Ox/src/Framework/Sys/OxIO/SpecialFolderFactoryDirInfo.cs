// Written from the callers in this part (the original file is missing): the directories that
// lie under a special folder of the system.
using System;
using System.IO;

namespace Ox.Framework.Sys.OxIO
{
    /// <summary>
    /// Builds the directory named by the value of an environment variable, under the special
    /// folder of the derived factory.
    /// </summary>
    public abstract class SpecialFolderFactoryDirInfo : IITCFactoryDirInfo
    {
        public abstract Environment.SpecialFolder SpecialFolder { get; }

        public virtual bool IsPersistant
        {
            get { return true; }
        }

        public IITCDirInfo NewDirInfo(IITCVarEnvironnement in_VarEnvironnement)
        {
            if (in_VarEnvironnement == null)
                throw new PRISATROArgNullException("in_VarEnvironnement");
            return new SpecialFolderDirInfo(in_VarEnvironnement.Name, Convert.ToString(in_VarEnvironnement.Value), Environment.GetFolderPath(SpecialFolder));
        }

        private sealed class SpecialFolderDirInfo : IITCDirInfo
        {
            private readonly string name;
            private readonly string dirName;
            private readonly string dirLink;

            public SpecialFolderDirInfo(string name, string dirName, string dirLink)
            {
                this.name = name;
                this.dirName = dirName ?? string.Empty;
                this.dirLink = dirLink;
            }

            public string Name { get { return name; } }

            public string DirName { get { return dirName; } }

            public string DirFullName { get { return Path.Combine(dirLink, dirName); } }

            public string DirLink { get { return dirLink; } }

            public bool Exists { get { return Directory.Exists(DirFullName); } }
        }
    }
}
