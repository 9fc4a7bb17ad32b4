/*
 * Reports CommonApplicationData, the machine-wide data folder shared by all users, through the
 * overridden SpecialFolder property of this SpecialFolderFactoryDirInfo subclass.
 */
using System;
using Ox.Framework.Sys.ITCIO;

namespace Ox.Framework.Sys.OxIO
{
    public sealed class CommonApplicationDataFactoryDirInfo : SpecialFolderFactoryDirInfo
    {
        #region DirInfoFactory members

        public override Environment.SpecialFolder SpecialFolder
        {
            get { return Environment.SpecialFolder.CommonApplicationData; }
        }

        #endregion DirInfoFactory members
    }
}
