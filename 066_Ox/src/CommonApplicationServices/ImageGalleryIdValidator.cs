/*
 * Validates an image gallery id entity with three checks from ImageGalleryValidatorHelper: name
 * length, file name, then full path length and directory. The handler list is built once into a
 * static field and handed to the base class through ValidateHandlers, and BreakIsError is
 * overridden to return true.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
	internal sealed class ImageGalleryIdValidator : AbstractServiceValidatorBase<IImageGalleryIdEntity>
	{
		// static const used to avoid unnecessary  reoccurring delegate construction
		private static readonly EntityValidateHandlers<IImageGalleryIdEntity> handlers = init();
		/// <summary>
		/// Builds the handler list in this order. CheckFileName trims FileName on the entity,
		/// through GetFileName, and CheckPathFile then reads FileName.Length.
		/// </summary>
		private static EntityValidateHandlers<IImageGalleryIdEntity> init()
		{
			EntityValidateHandlers<IImageGalleryIdEntity> retval = new EntityValidateHandlers<IImageGalleryIdEntity>();
            retval.Add(new ValidateHandler<IImageGalleryIdEntity, ResultService>(ImageGalleryValidatorHelper.CheckLength));
            retval.Add(new ValidateHandler<IImageGalleryIdEntity, ResultService>(ImageGalleryValidatorHelper.CheckFileName));
            retval.Add(new ValidateHandler<IImageGalleryIdEntity, ResultService>(ImageGalleryValidatorHelper.CheckPathFile));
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
		protected override EntityValidateHandlers<IImageGalleryIdEntity> ValidateHandlers
		{
			get
			{
				return handlers;
			}
        }
        #endregion to override
	}
}
