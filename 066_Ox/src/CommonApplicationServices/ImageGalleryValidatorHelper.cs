/*
 * Static checks shared by the image gallery validators. Each takes an entity and a ResultService
 * and, on failure, sets IsError and appends a message from SR; CheckFileObject instead copies the
 * file object's own validation result. Limits are 100 characters for Name, 256 for the full
 * FileName and 90 for the file name. GetFileName trims FileName on the entity in place, and both
 * CheckFileName and CheckMediaType go through it, so validation also normalises that value.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.Helper;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    internal static class ImageGalleryValidatorHelper
    {
        #region Constants

        private const int cst_MaxLentgth_PathFile = 256;
        private const int cst_MaxLength_FileName = 90;
        private const int cst_MaxLength_Name = 100;

        #endregion

        /// <summary>
        /// Fails when the file object is missing or its stream's media type group is not exactly
        /// "image"; string != is an ordinal, case-sensitive comparison.
        /// </summary>
        internal static void CheckMediaTypeGroupNameFile(IImageGalleryHeaderEntity imageGalleryEntity, ResultService result)
        {
            if (imageGalleryEntity.FileObject == null || imageGalleryEntity.FileObject.RWStreamObject.MediaTypeGroupName != "image")
            {
                result.IsError = true;
                result.AppendLine(SR.ImageGalleryFileNotImage);
                return;
            }
        }

        /// <summary>
        /// A null file object passes here; a missing file is reported by CheckFluxImage and
        /// CheckMediaTypeGroupNameFile.
        /// </summary>
        internal static void CheckFileObject(IImageGalleryHeaderEntity imageGalleryEntity, ResultService result)
        {
            if (imageGalleryEntity.FileObject != null && !imageGalleryEntity.FileObject.IsValid)
            {
                result.SetResult(imageGalleryEntity.FileObject.ResultValidation);
            }
        }

        internal static void CheckFluxImage(IImageGalleryHeaderEntity imageGalleryEntity, ResultService result)
        {
            if (imageGalleryEntity.FileObject == null || imageGalleryEntity.FileObject.IsEmpty)
            {
                result.IsError = true;
                result.AppendLine(SR.ImageGalleryUndefinedImageType);
            }
        }

        internal static void CheckLength(IImageGalleryIdEntity imageGalleryEntity, ResultService result)
        {
            // Be careful, when this method is called for an ImageGalleryUrlEntity instance
            //  in the case there are a call in update or create action
            //  some attributs can be null (ie : Name)
            //  it's the reason why we check it to know if we not pass in other case:  'OverflowException'
            if (!STRUtils.IsNullOrEmpty(imageGalleryEntity.Name) && imageGalleryEntity.Name.Length > cst_MaxLength_Name)
            {
                // Example: a 101-character Name fails and one of exactly 100 passes, since the
                // test is strictly greater than.
                result.IsError = true;
                result.AppendLine(STRUtils.Format(SR.ImageGalleryNameTooLong, imageGalleryEntity.Name, cst_MaxLength_Name));
            }
        }

        /// <summary>
        /// FileName must be non-null here. The 256-character limit is tested first. Only a FileName
        /// within that limit has its directory part, from FilesUtils.ExtractDirFileName, checked by
        /// PathUtils.IsValidPath, and an empty directory part passes.
        /// </summary>
        internal static void CheckPathFile(IImageGalleryIdEntity imageGalleryEntity, ResultService result)
        {
            if (imageGalleryEntity.FileName.Length > cst_MaxLentgth_PathFile)
            {
                result.IsError = true;
                result.AppendLine(STRUtils.Format(SR.ImageGalleryPathFileTooLong, imageGalleryEntity.FileName, cst_MaxLentgth_PathFile));
            }
            else
            {
                string pathFile = FilesUtils.ExtractDirFileName(imageGalleryEntity.FileName);
                if (!STRUtils.IsNullOrEmpty(pathFile) && !PathUtils.IsValidPath(pathFile))
                {
                    result.IsError = true;
                    result.AppendLine(STRUtils.Format(SR.ImageGalleryInvalidPathFile, pathFile));
                }
            }
        }

        /// <summary>
        /// Returns null for a null or blank FileName. Otherwise it takes the last path segment.
        /// When InnerProductValidator.CalculateUri does not report a file URI, the value is parsed
        /// as a Uri and the segment comes from its LocalPath, which leaves out any query string.
        /// </summary>
        internal static string GetFileName(IImageGalleryIdEntity imageGalleryEntity)
        {
            imageGalleryEntity.FileName = STRUtils.Trim(imageGalleryEntity.FileName);
            // no file name and no file with this file name
            if (STRUtils.IsNullOrEmpty(imageGalleryEntity.FileName))
            {
                return null;
            }
            else
            {
                string fileName = FilesUtils.ExtractFileName(imageGalleryEntity.FileName);
                if (!InnerProductValidator.CalculateUri(imageGalleryEntity.FileName).IsFile)
                {
                    Uri uri = new Uri(imageGalleryEntity.FileName);
                    fileName = FilesUtils.ExtractFileName(uri.LocalPath);
                }
                return fileName;
            }
        }

        /// <summary>
        /// Stops at the first failure, in this order: empty name, file name over 90 characters, a
        /// file URI whose whole FileName exceeds 90, a name PathUtils.IsValidFile rejects, then an
        /// unsupported image extension.
        /// </summary>
        internal static void CheckFileName(IImageGalleryIdEntity imageGalleryEntity, ResultService result)
        {
            // Be careful, when this method is called for an ImageGalleryUrlEntity instance
            //  in the case there are a call in update or create action
            //  some attributs can be null (ie : FileName)
            //  it's the reason why we check it to know if we not pass in other case:  'OverflowException'
            string fileName = GetFileName(imageGalleryEntity);
            if (!STRUtils.IsNullOrEmpty(fileName))
            {
                if (fileName.Length > cst_MaxLength_FileName)
                {
                    result.IsError = true;
                    result.AppendLine(STRUtils.Format(SR.ImageGalleryFileNameTooLong, fileName, cst_MaxLength_FileName));
                }
                else
                    if (InnerProductValidator.CalculateUri(imageGalleryEntity.FileName).IsFile && imageGalleryEntity.FileName.Length > cst_MaxLength_FileName)
                    {
                        // For a file URI the whole FileName is held to the 90-character file name
                        // limit rather than 256. So a 120-character FileName that is a file URI
                        // fails here even when its name part is short.
                        result.IsError = true;
                        result.AppendLine(STRUtils.Format(SR.ImageGalleryPathFileTooLong, imageGalleryEntity.FileName, cst_MaxLength_FileName));
                    }
                    else
                        if (!PathUtils.IsValidFile(fileName))
                        {
                            result.IsError = true;
                            result.AppendLine(STRUtils.Format(SR.ImageGalleryInvalidFileName, fileName));
                        }
                        else
                        {
                            bool? isValidFormat = ImageHelper.IsImageFileSupported(fileName);
                            // A null from IsImageFileSupported passes; only an explicit false is
                            // an error.
                            if ((isValidFormat != null) && (isValidFormat == false))
                            {
                                result.IsError = true;
                                result.AppendLine(STRUtils.Format(SR.ImageGalleryUnauthorizedFileType, fileName));
                            }
                        }
            }
            else
            {
                result.IsError = true;
                result.AppendLine(SR.ImageGalleryFileNameEmpty);
            }
        }

        /// <summary>
        /// A null Category passes. Otherwise ProductValidator checks its name as an image category
        /// and adds any failure to the same result.
        /// </summary>
        internal static void ValidateCategory(IImageGalleryHeaderEntity imageGalleryEntity, ResultService result)
        {
            if (imageGalleryEntity.Category != null)
            {
                ProductValidator.ValidateCategory(imageGalleryEntity.Category.Name, Ox.InternalConstants.WebServiceCRUD.CategoryType.Image, result);
            }
        }

        /// <summary>
        /// FileObject must be non-null. Fails when FileObject.MediaType maps to no known image
        /// header. Otherwise the extension of the name from GetFileName must map to the same
        /// header, so a media type and an extension naming different image kinds are reported as
        /// disjointed.
        /// </summary>
        internal static void CheckMediaType(IImageGalleryHeaderEntity imageGalleryEntity, ResultService result)
        {
            EnumImageHeader enumImageHeader = ImageHelper.GetEnumImageHeaderByMediaTypeName(imageGalleryEntity.FileObject.MediaType);
            if (enumImageHeader == EnumImageHeader.Undefined)
            {
                result.IsError = true;
                result.AppendLine(STRUtils.Format(SR.ImageGalleryMediaTypeNotSupported, imageGalleryEntity.FileName, imageGalleryEntity.FileObject.MediaType));
            }
            else
            {
                if (ImageHelper.GetImageHeaderByExtFileImg(FilesUtils.ExtractExtFileName(GetFileName(imageGalleryEntity))) != enumImageHeader)
                {
                    result.IsError = true;
                    result.AppendLine(STRUtils.Format(SR.ImageGalleryEntity_ExtensionDisjointed, imageGalleryEntity.FileObject.MediaType, imageGalleryEntity.FileName));
                }
            }
        }
    }
}
