/*
 * Shared helpers for JSON and XML serialization, text encoding, JObject access, ProteoMessage
 * checks, image paths, font sizes and colors. JSON goes through Newtonsoft with two settings
 * objects that the static constructor builds once. XML goes through DataContractSerializer.
 */
using System;
using System.Drawing;
using System.Web;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Helpers
{
	using System.IO;
	using System.Runtime.Serialization;
	using System.Runtime.Serialization.Formatters;
	using System.Text;
	using System.Web;
	using System.Xml;
	using Newtonsoft.Json;
	using Newtonsoft.Json.Linq;

    public static class Utils
	{
		#region fields

		/// <summary>
		/// Write settings, used by ToJSON only with fullInfo. They drop nulls and reference loops
		/// and record each object's type name with a simple assembly name.
		/// </summary>
		private static readonly JsonSerializerSettings JsonSettings;
		private static readonly JsonSerializerSettings JsonReadSettings;
		private const string PolyedroImageUrl = "/www/_libs/_skin/lookfeel.d/img";
		#endregion

		static Utils()
		{
			JsonSettings = new JsonSerializerSettings
			{
				NullValueHandling = NullValueHandling.Ignore,
				ReferenceLoopHandling = ReferenceLoopHandling.Ignore,
				TypeNameHandling = TypeNameHandling.All,
				TypeNameAssemblyFormat = FormatterAssemblyStyle.Simple
			};

			// Read settings ignore type names found in the text, so the type created always
			// follows TResult.
			JsonReadSettings = new JsonSerializerSettings
			{
				NullValueHandling = NullValueHandling.Ignore,
				ReferenceLoopHandling = ReferenceLoopHandling.Ignore,
				TypeNameHandling = TypeNameHandling.None
			};
		}

        #region serialization

        public static TResult FromJSON<TResult>(this string json)
		{
			// Null or empty input gives default(TResult), such as null for reference types or 0
			// for int, without calling the serializer.
			if (string.IsNullOrEmpty(json))
				return default(TResult);

			return JsonConvert.DeserializeObject<TResult>(json, JsonReadSettings);
		}

		public static string ToJSON<TArg>(TArg obj, bool fullInfo = false)
		{
			// A null object becomes the JSON text null. Without fullInfo the library defaults
			// apply, so null members are written and no type names appear.
			if (obj == null)
				return "null";

			return fullInfo ?
				JsonConvert.SerializeObject(obj, JsonSettings) :
				JsonConvert.SerializeObject(obj);
		}

		public static TResult FromXML<TResult>(string xml)
		{
			var serializer = new DataContractSerializer(typeof(TResult));
			using (TextReader reader = new StringReader(xml))
			{
				// DTD processing is prohibited and no resolver is set, so the reader fetches no
				// external entities. The root element must match the data contract of TResult, or
				// ReadObject throws.
				using (XmlReader xmlReader = new XmlTextReader(reader) { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })
				{
					return (TResult)serializer.ReadObject(xmlReader);
				}
			}
		}

		public static string ToXML<TArg>(TArg obj)
		{
			var serializer = new DataContractSerializer(typeof(TArg));

			// The output of the nested writers is collected in this builder through the
			// StringWriter.
			var str = new StringBuilder();
			using (TextWriter writer = new StringWriter(str))
			{
				using (XmlWriter xmlWriter = new XmlTextWriter(writer))
				{
					serializer.WriteObject(xmlWriter, obj);
					// The XML writer is flushed before the string is read, so nothing
					// buffered in it is missing.
					xmlWriter.Flush();
					return str.ToString();
				}
			}
		}

        #endregion
		public static string JSEncode(string str)
		{
			// Quotes, backslashes and control characters are escaped, with no surrounding quotes
			// added; null and empty give an empty string.
			return string.IsNullOrEmpty(str)
				? string.Empty
				: HttpUtility.JavaScriptStringEncode(str);
		}

		public static string HtmlEncode(object obj)
		{
			// Both HTML helpers treat null and the empty string as empty, and handle any other
			// object through its ToString text.
			if (obj == null || Equals(string.Empty, obj))
				return string.Empty;

			var str = obj as string;
			return (str != null) ?
				HttpUtility.HtmlEncode(str) :
				HttpUtility.HtmlEncode(obj.ToString());
		}

		public static string HtmlDecode(object obj)
		{
			if (obj == null || Equals(string.Empty, obj))
				return string.Empty;

			var str = obj as string;
			return (str != null) ?
				HttpUtility.HtmlDecode(str) :
				HttpUtility.HtmlDecode(obj.ToString());
		}

		public static string Base64Encode(object obj)
		{
			// The text is taken as UTF-8 bytes; for example, "A" gives "QQ==", while null or empty
			// gives an empty string.
			var str = (obj == null || Equals(string.Empty, obj))
				? string.Empty
				: (obj as string) ?? obj.ToString();

			return Convert.ToBase64String(Encoding.UTF8.GetBytes(str));
		}

		public static Guid GetAppId(ProteoMessage msg)
		{
			Guid formId;
			if (Guid.TryParse(msg.FormId, out formId))
				return formId;

			throw new ArgumentException(string.Format("invalid formid: {0}", msg.FormId));
		}

		#region JObject extensions

		public static bool AsBool(this JObject jo, string name, bool defval = false)
		{
			if (jo == null)
				throw new ArgumentNullException("jo");

			// A missing property gives defval; otherwise the token value is cast to bool, which
			// throws for values that cannot convert.
			return (jo[name] == null) ? defval : (bool)jo.Property(name).Value;
		}

		public static string AsString(this JObject jo, string name, string defval = null)
		{
			if (jo == null)
				throw new ArgumentNullException("jo");

			// A missing property gives defval, or the empty string when defval is null.
			return (jo[name] == null) ?
				defval ?? string.Empty :
				jo.Property(name).Value.ToString();
		}

		public static void AddIfNotNull(this JObject jo, string name, string value)
		{
			// Null and empty values are skipped. JObject.Add throws if a property with the same
			// name already exists.
			if (string.IsNullOrEmpty(value))
				return;

			var p = new JProperty(name, value);
			jo.Add(p);
		}
		#endregion

		public static bool AreSame(
			this ProteoMessage message,
			ProteoMessage other)
		{
			// Two nulls match, and null never matches non-null. Otherwise, beyond Equals, messages
			// match when type, direction, program type and ProteoToDeviceCommand agree; all other
			// fields are ignored.
			if (message == null)
				return other == null;

			if (message.Equals(other))
				return true;

			if (other == null)
				return false;

			if (message.MessageType != other.MessageType)
				return false;

			if (message.Direction != other.Direction)
				return false;

			if (message.ProgramType != other.ProgramType)
				return false;

			if (message.ProteoToDeviceCommand != other.ProteoToDeviceCommand)
				return false;

			return true;
		}

		public static int ToInt(string s)
		{
			if (string.IsNullOrEmpty(s))
				return 0;

			int i;
			// Parsing uses the current UI culture and allows leading and trailing whitespace and a
			// sign. For example, " -12 " gives -12, while "abc" or an out-of-range value gives 0.
			if (int.TryParse(s, System.Globalization.NumberStyles.Integer, System.Threading.Thread.CurrentThread.CurrentUICulture, out i))
				return i;
			else
				return 0;
		}

        #region protocol extensions

        public static bool IsStartNewProgram(this ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            // True for a start request from a client or from the service; IsStartExternalProgram
            // accepts only the service form.
            return IsStartNewProgramFromClient(msg) || IsStartNewProgramFromService(msg);
        }

        public static bool IsCloseProgram(this ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            // Pairs direction ProteoToService with a ServiceToProteoCommand value, as the other
            // service checks below also do.
            return msg.Direction == ProteoMessageDirection.ProteoToService &&
                msg.ServiceToProteoCommand == ServiceToProteoCommands.CloseProgram;
        }


        public static bool IsStartExternalProgram(this ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            return IsStartNewProgramFromService(msg);
        }

        private static bool IsStartNewProgramFromClient(ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            return msg.Direction == ProteoMessageDirection.ClientToProteo &&
                msg.DeviceToProteoCommand == DeviceToProteoCommands.StartNewProgram;
        }

        private static bool IsStartNewProgramFromService(ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            return msg.Direction == ProteoMessageDirection.ProteoToService &&
                msg.ServiceToProteoCommand == ServiceToProteoCommands.StartNewProgram;
        }

        public static bool IsResponseFromExternalProgram(this ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            return IsResponseFromService(msg);
        }

        private static bool IsResponseFromService(ProteoMessage msg)
        {
            if (msg == null)
                throw new ArgumentNullException("msg");

            return msg.Direction == ProteoMessageDirection.ProteoToService &&
                msg.ServiceToProteoCommand == ServiceToProteoCommands.Response;
        }

        #endregion

        /// <summary>
        /// Ritorna il percorso dell'immagine della dimensione richiesta
        /// </summary>
        /// <param name="image"></param>
        /// <param name="dim"></param>
        /// <returns></returns>
        public static string ImageUrl(string image, ImageDimension dim)
		{
            // An empty name gives an empty string after a debug entry, not an exception.
            if (string.IsNullOrEmpty(image))
            {
                if (SolraDex.AlyCE.Services.FrameworkServices.Logger.IsDebugEnabled())
                    SolraDex.AlyCE.Services.FrameworkServices.Logger.Debug("Utils.ImageUrl: name is empty");
                return string.Empty;
            }

            string dimension;
            switch (dim)
            {
                case ImageDimension.Small: dimension = "small"; break;
                case ImageDimension.Normal: dimension = "normal"; break;
                case ImageDimension.Big: dimension = "big"; break;

                default:
                    string msg = string.Format("ImageDimension unhandled: {0}", dim);
                    throw new ArgumentOutOfRangeException("dim", dim, msg);
            }

            // For example, image "save" with Normal gives PolyedroImageUrl followed by
            // /normal/save.png; the name goes in unchanged and always gets .png.
            return string.Format("{0}/{1}/{2}.png", PolyedroImageUrl, dimension, image);
		}

		public static PolyedroFontSize GetFontSize()
		{
			// Always Small, so callers get 6 pixels per character from
			// GetCharPixelFromPolyedroFontSize.
			return PolyedroFontSize.Small;
		}

		public static int GetCharPixelFromPolyedroFontSize(PolyedroFontSize size)
		{
			// Small, Medium and Big give 6, 8 and 10 pixels; None or any undefined value throws
			// ArgumentOutOfRangeException.
			switch (size)
			{
				case PolyedroFontSize.Small:
					return 6;
				case PolyedroFontSize.Medium:
					return 8;
				case PolyedroFontSize.Big:
					return 10;
				default:
					throw new ArgumentOutOfRangeException("size", size, string.Format("FontSize not set: {0}", size));
			}
		}

		public static string ColorToHexConverter(int colorOle)
		{
			// OLE colors keep red in the low byte, so 255 gives #FF0000 and 0xFF0000 gives
			// #0000FF; alpha is dropped.
			var color = ColorTranslator.FromOle(colorOle);
			return "#" + color.R.ToString("X2") + color.G.ToString("X2") + color.B.ToString("X2");
		}

		/// <summary>
		/// None is 0, the enum's default value, and has no pixel width.
		/// </summary>
		public enum PolyedroFontSize
		{
			None = 0,
			Small = 1,
			Medium = 2,
			Big = 3
		}
	}
}
