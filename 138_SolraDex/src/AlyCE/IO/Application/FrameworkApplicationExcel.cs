/*
 * Excel variant of the generic wrapper that creates its own CLSFW_APPLICATION_EXCEL. It adds an
 * OpenWithFile overload that takes no application path.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using System;
    using FWBO_RESOURCE;

    internal class FrameworkApplicationExcel : BaseFrameworkApplication<CLSFW_APPLICATION_EXCEL>, Application.IFrameworkApplicationExcel
    {
        public FrameworkApplicationExcel()
            : base(new CLSFW_APPLICATION_EXCEL())
        { }

        #region Public

      
        public void OpenWithFile(Shared.IO.IFile file, bool synchronous = false)
        {
            if (file == null)
            {
                throw new ArgumentNullException("file");
            }
            // A null file is rejected above; a non-FileAdapter IFile throws InvalidCastException
            // on this cast.
            FileAdapter fileAdapter = (FileAdapter)file;
           
            base.AdaptedApplication.OpenWithFile(fileAdapter.AdaptedFile, synchronous);
        
        }

        #endregion
    }
}
