/*
 * Checks a product's remote URL for length and shape, then runs ValidateValnetiaId on the entity.
 * The handler list is built once into a static field returned by ValidateHandlers. Both URL checks
 * write into the shared ResultService with status 500.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary >
    /// Validator for <see cref="IProductRemoteURLEntity"/> Entitiy
    /// </summary >
    /// <seealso cref="IProductRemoteURLEntity" />
    sealed internal class ProductRemoteURLValidator : AbstractServiceValidatorBase<IProductRemoteURLEntity>
    {
        #region public const

        /// <summary>
        /// Maximum URL length in characters; the value is also passed into the invalid-URL message.
        /// </summary>
        private const int cst_RemoteURLlLength = 200;

        #endregion public const

        #region Fields (1)

        /// <summary>
        /// List of Validate handlers for validation
        /// </summary>
        private static readonly EntityValidateHandlers<IProductRemoteURLEntity> handlers = init();

        #endregion Fields

        #region Methods

        private static EntityValidateHandlers<IProductRemoteURLEntity> init()
        {
            return new EntityValidateHandlers<IProductRemoteURLEntity>
            {
                new ValidateHandler<IProductRemoteURLEntity, ResultService>(ValidateRemoteURL),
                new ValidateHandler<IProductRemoteURLEntity, ResultService>(Ox.Sys.JalsaLio.Entity.Helpers.ValnetiaEntityValidator.ValidateValnetiaId)
            };
        }

        /// <summary>
        /// The two checks are independent, so a URL over 200 characters that also fails the pattern
        /// gets two messages.
        /// </summary>
        private static void ValidateRemoteURL(IProductRemoteURLEntity product, ResultService result)
        {
            // Longueur
            if (!STRUtils.IsNullOrEmpty(product.Url))
            {
                if (product.Url.Length > cst_RemoteURLlLength)
                {
                    result.AppendLine(STRUtils.Format(SR.RemoteURLTooLong, product.Url, cst_RemoteURLlLength));
                    result.StatusCode = 500;
                }
            }
            // Runs even for a null or empty Url, which the length check skipped; whether such a
            // value passes depends on RegexUtils.IsValideHttpAdress.
            if (!RegexUtils.IsValideHttpAdress(product.Url))
            {
                result.AppendLine(STRUtils.Format(SR.InvalidURL, product.Url, cst_RemoteURLlLength));
                result.StatusCode = 500;
            }
        }

        protected override EntityValidateHandlers<IProductRemoteURLEntity> ValidateHandlers
        {
            get { return handlers; }
        }

        #endregion Methods
    }
}
