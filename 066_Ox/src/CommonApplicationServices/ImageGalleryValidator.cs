/*
 * Supplies the base validator with a fixed set of checks for image gallery entities. A static
 * initializer builds the handler collection once, and the ValidateHandlers override returns that
 * shared collection to every instance. The class also overrides BreakIsError to return true.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxData;
using Ox.Sys;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using Ox.CommonApplicationServices.Imaging;
using Ox.Sys.JalsaLio.Persistence;

namespace Ox.CommonApplicationServices
{
	internal
		sealed
			class
				ImageGalleryValidator
				:
					AbstractServiceValidatorBase
						<IImageGalleryEntity>
	{
		public ImageGalleryValidator()
		{}

		/// <summary>
		/// Constant true for every instance; the base class decides what this flag changes.
		/// </summary>
		public override Boolean BreakIsError { get { return true; } }

		/// <summary>
		/// Initialized once per type through init, so all validator instances share one handler
		/// collection rather than rebuilding it.
		/// </summary>
		private static
			EntityValidateHandlers<IImageGalleryEntity>
				handlers = init();

		protected
			override
				EntityValidateHandlers
					<
					IImageGalleryEntity
					>
				ValidateHandlers
		{
			get
			{
				// Returns the shared static collection, so any change made to it would affect
				// every instance.
				return handlers;
			}
		}

		static
		EntityValidateHandlers
			<
			IImageGalleryEntity
			>
				init()
		{
			return
				new
					EntityValidateHandlers
						<
						IImageGalleryEntity
						>
				{
					// Eight handlers, each wrapping a static ImageGalleryValidatorHelper method;
					// adding or removing an entry here changes which checks the entity goes
					// through.
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckFluxImage ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckFileObject ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckMediaTypeGroupNameFile ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckLength ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckFileName ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckPathFile ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.CheckMediaType ),
					new
					ValidateHandler
						<
						IImageGalleryEntity,
						ResultService
						>
							( ImageGalleryValidatorHelper.ValidateCategory )
				};
		}
	}
}
