/*
 * Reports the per-user ApplicationData special folder through the overridden SpecialFolder
 * property of this SpecialFolderFactoryDirInfo subclass.
 */
using System;
using Ox.Framework.Sys.ITCIO;

namespace Ox.Framework.Sys.OxIO
{
    public sealed class ApplicationDataFactoryDirInfo: SpecialFolderFactoryDirInfo
    {
        #region DirInfoFactory members

        public override Environment.SpecialFolder SpecialFolder
        {
            get { return Environment.SpecialFolder.ApplicationData; }
        }

        #endregion

    }
}
