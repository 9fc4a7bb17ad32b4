/*
 * TypeConverter that forwards each query it overrides to the converter registered for the property
 * type in the descriptor context. It falls back to the TypeConverter base behaviour when no
 * context is given. The inner converter is looked up once and cached in a field. ConvertFrom turns
 * failures that are not Ox exceptions into exceptions built by NewConverterError, which picks a
 * resource message according to the category of the target type.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Utils.Classes;

namespace Ox.Sys.OxComponentModel
{
	[ComVisible(false)]
	[HostProtection(SecurityAction.LinkDemand, SharedState = true)]
	public sealed class OxWrapValConverter : TypeConverter
	{
		#region public static System.Exception NewConverterError ( object value, ITypeDescriptorContext context, Type type, Exception innerError )

		/// <summary>
		/// Maps the type to a category through TypeUtils.Get_DefinitionType, then builds an
		/// OxWrapValConverterException from a resource message formatted with the value's text and
		/// the property's display name. Those branches therefore need value and
		/// context.PropertyDescriptor to be non-null. Bool, GUID, the object categories and any
		/// category not listed return innerError unchanged.
		/// </summary>
		public static Exception NewConverterError ( object value, ITypeDescriptorContext context, Type type, Exception innerError )
		{
			switch ( TypeUtils.Get_DefinitionType ( type ).TypeDotNet )
			{
				case PRISATROTypeDotNet.tdn_Bool :
					return innerError;

				// All integer, byte, decimal and floating-point categories share the number-error
				// message. For example, an Int32 property given "abc" produces that message with
				// "abc" and the property's display name.
				case PRISATROTypeDotNet.tdn_I16:
				case PRISATROTypeDotNet.tdn_I32 :
				case PRISATROTypeDotNet.tdn_I64:

				case PRISATROTypeDotNet.tdn_U16:
				case PRISATROTypeDotNet.tdn_U32 :
				case PRISATROTypeDotNet.tdn_U64 :

				case PRISATROTypeDotNet.tdn_Byte :
				case PRISATROTypeDotNet.tdn_Decimal :
				case PRISATROTypeDotNet.tdn_Single :
				case PRISATROTypeDotNet.tdn_Double :
				case PRISATROTypeDotNet.tdn_SByte :
					return new OxWrapValConverterException ( STRUtils.Format ( SR.OxWrapValConverter_NumberError
						, value.ToString ( )
						, context.PropertyDescriptor.DisplayName )
						, innerError );

				case PRISATROTypeDotNet.tdn_String:
				case PRISATROTypeDotNet.tdn_Char :
					return new OxWrapValConverterException ( STRUtils.Format ( SR.OxWrapValConverter_StringError
						, value.ToString ( )
						, context.PropertyDescriptor.DisplayName )
						, innerError );

				case PRISATROTypeDotNet.tdn_DateTime:
					return new OxWrapValConverterException ( STRUtils.Format ( SR.OxWrapValConverter_StringError
						, value.ToString ( )
						, context.PropertyDescriptor.DisplayName )
						, innerError );

				case PRISATROTypeDotNet.tdn_TimeStamp :
					return new OxWrapValConverterException ( STRUtils.Format ( SR.OxWrapValConverter_DateTimeError
						, value.ToString ( )
						, context.PropertyDescriptor.DisplayName )
						, innerError );

				case PRISATROTypeDotNet.tdn_GUID :
				case PRISATROTypeDotNet.tdn_Object :
				case PRISATROTypeDotNet.tdn_PRISATROObject:
				case PRISATROTypeDotNet.tdn_PRISATROBaseObject :
					return innerError;
			}
			return innerError;
		}
		#endregion

		#region public static System.Exception NewConverterError(object, OxSys.ComponentModel.ITypeDescriptorContext, System.Exception);

		/// <summary>
		/// Takes the target type from the context's property descriptor, so the context and its
		/// PropertyDescriptor must be non-null.
		/// </summary>
		public static Exception NewConverterError ( object value, ITypeDescriptorContext context, Exception innerError )
		{
			return NewConverterError ( value, context, context.PropertyDescriptor.PropertyType, innerError );
		}
		#endregion

		/// <summary>
		/// Filled on the first GetConverter call and never reset.
		/// </summary>
		private TypeConverter converter;

		public TypeConverter GetConverter  ( ITypeDescriptorContext context )
		{
			// Once the converter is cached, later calls ignore the context's property type, so one
			// converter instance follows the type of the first property it saw.
			if ( converter == null )
			{
				converter = TypeDescriptor.GetConverter ( context.PropertyDescriptor.PropertyType );
			}
			return converter;
		}

		#region public OxWrapValConverter()

		public OxWrapValConverter()
		{
		}
		#endregion

		#region public override bool IsValid(ITypeDescriptorContext, object)

		public override bool IsValid(ITypeDescriptorContext context,object value)
		{
			// A null context has no property type to look up, so the base TypeConverter answer is
			// used instead.
			if ( context != null )
			{
				return GetConverter ( context ).IsValid ( context, value );
			}
			return base.IsValid ( context , value );
		}
		#endregion

		#region public override object ConvertTo ( ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType )

		public override object ConvertTo ( ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType )
		{
			if ( context != null )
			{
				return GetConverter ( context ).ConvertTo ( context, culture, value, destinationType );
			}
			
			return base.ConvertTo ( context, culture, value, destinationType );
		}
		#endregion

		#region public override bool CanConvertTo(ITypeDescriptorContext, Type)

		public override bool CanConvertTo(ITypeDescriptorContext context,Type destinationType)
		{
			if ( context != null )
			{
				return GetConverter ( context ).CanConvertTo ( context, destinationType );
			}
			return base.CanConvertTo ( context , destinationType );
		}
		#endregion

		#region public override bool CanConvertFrom(ITypeDescriptorContext,Type)

		public override bool CanConvertFrom(ITypeDescriptorContext context,Type sourceType)
		{
			if ( context != null )
			{
				return GetConverter ( context ).CanConvertFrom ( context, sourceType );
			}
			return base.CanConvertFrom ( context ,sourceType );
		}
		#endregion
		
		#region public override object ConvertFrom ( ITypeDescriptorContext context,CultureInfo culture,object value)

		public override object ConvertFrom ( ITypeDescriptorContext context,CultureInfo culture,object value)
		{
			// A null value skips the inner converter and the error wrapping, and goes to the base
			// implementation.
			if ( context != null && value != null )
			{
				try
				{
					return GetConverter ( context ).ConvertFrom ( context, culture, value );
				}
				catch ( OxException err )
				{
					// Ox exceptions pass through unwrapped, so only foreign errors get the
					// user-facing converter message.
					throw err;
				}
				catch ( Exception err )
				{
					// Passes the raw value and the inner error so that NewConverterError can name
					// the property and keep the cause.
					throw NewConverterError ( value, context, err );
				}
			}
			return base.ConvertFrom ( context, culture, value );
		}
		#endregion
  }
}
