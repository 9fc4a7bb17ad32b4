/*
 * Validates an image gallery URL entity with eight checks from ImageGalleryValidatorHelper. The
 * file object is checked first: it must have content, its own validation result is kept, and its
 * media type group must be image. Then the name, file name and path are checked as for the id
 * entity, and finally the media type against the extension, and the category. The handler list is
 * built once into a static field and returned by ValidateHandlers, and BreakIsError is overridden
 * to return true.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    internal sealed class ImageGalleryUrlValidator : AbstractServiceValidatorBase<IImageGalleryUrlEntity>
    {
        // static const used to avoid unnecessary  reoccurring delegate construction
        private static readonly EntityValidateHandlers<IImageGalleryUrlEntity> handlers = init();
        /// <summary>
        /// Handlers typed on IImageGalleryHeaderEntity or IImageGalleryIdEntity fit here because
        /// the URL entity is passed to them. CheckFileName trims FileName before CheckPathFile and
        /// CheckMediaType read it. The file object checks come before CheckMediaType, which reads
        /// FileObject.MediaType directly.
        /// </summary>
        private static EntityValidateHandlers<IImageGalleryUrlEntity> init()
        {
            EntityValidateHandlers<IImageGalleryUrlEntity> retval = new EntityValidateHandlers<IImageGalleryUrlEntity>();
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckFluxImage));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckFileObject));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckMediaTypeGroupNameFile));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckLength));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckFileName));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckPathFile));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.CheckMediaType));
            retval.Add(new ValidateHandler<IImageGalleryUrlEntity, ResultService>(ImageGalleryValidatorHelper.ValidateCategory));			
			return retval;
		}
		#region to override
		public override bool BreakIsError
		{
			get
			{
			    return true;
			}
		}
		/// <summary>
        /// Validate the format of a service image entity: image name, file.
		/// </summary>
		protected override EntityValidateHandlers<IImageGalleryUrlEntity> ValidateHandlers
		{
			get
			{
				return handlers;
			}
        }
        #endregion to override
    }
}
