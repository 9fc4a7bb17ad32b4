/*
 * Resolves an assembly name to a file under a single root directory. It tries the bare name first,
 * then the .EXE and .DLL suffixes, and returns the first candidate that exists.
 * BuildAssembliesFile combines GetDirectory with the extension table into candidate paths,
 * GetAssemblyFile probes them in order, and IsExist reduces that result to a yes or no.
 */
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	internal sealed class AssemblySearchProvider : OxObject
                                                        ,IITCAssemblySearchProvider
    {
		#region IAssemblySearchProvider Membres

        public SearchAssemblyMode SearchMode
        {
            get { return SearchAssemblyMode.FirstFound; }
        }

        /// <summary>
        /// Ignores assemblyName and returns exactly one directory, so every search looks only under
        /// root.
        /// </summary>
        public string[] GetDirectory(string assemblyName, string root)
        {
            return new string[] { DirUtils.CompleteDirName(root) };
        }

        private static readonly string[] _ExtAssembly = new string[] { "", ".EXE", ".DLL" };

        /// <summary>
        /// Returns the shared static array itself, so a caller that writes into it changes the
        /// candidates BuildAssembliesFile produces for everyone.
        /// </summary>
        public string[] GetAssemblyExtensions()
        {
            return _ExtAssembly;
        }

        /// <summary>
        /// Paths are plain string concatenations, with extensions in the outer loop; for name Foo
        /// and one directory D the result is D+Foo, D+Foo.EXE, D+Foo.DLL.
        /// </summary>
        public string[] BuildAssembliesFile( string assemblyName , string root)
        {
            if (assemblyName.IsNullOrWhiteSpace())
            {
                throw new OxArgumentException("assemblyName not defined");
            }
            string[] directoryListFound =  GetDirectory(assemblyName , root);
            string[] dll = new string[_ExtAssembly.Length * directoryListFound.Length];
            int iIdx = 0;
            foreach (string item in _ExtAssembly)
            {
                foreach ( string dir in directoryListFound)
                {
                    dll[iIdx] = dir + assemblyName + item;
                    iIdx++;
                }
            }
            return dll;
        }

        public string GetAssemblyFile(string assemblyName, string root)
        {
            foreach (string item in this.BuildAssembliesFile(assemblyName, root))
            {
                if (item.Exists())
                {
                    return item;
                }
            }
            // Null when no candidate exists; IsExist relies on this null.
            return null;
        }

        public bool IsExist(string assemblyName, string root)
        {
            return GetAssemblyFile(assemblyName, root) !=null;
        }

        #endregion

    }
}
