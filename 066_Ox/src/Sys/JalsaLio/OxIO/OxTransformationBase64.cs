// Written from the callers in this part (the original file is missing): the base 64 form in
// which stream objects carry their bytes as text.
using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO
{
    [Serializable]
    public sealed class OxTransformationBase64 : ISymmetricTransformation
    {
        private readonly PRISATROBase64FormattingOptions options;

        public OxTransformationBase64(PRISATROBase64FormattingOptions options)
        {
            this.options = options;
        }

        public string Guid
        {
            get { return "B64"; }
        }

        public string TransformationMethod
        {
            get { return "Base64"; }
        }

        public string EncodeToByte(byte[] flux)
        {
            if (flux == null)
                return null;
            return Convert.ToBase64String(flux, (Base64FormattingOptions)options);
        }

        public byte[] DecodeFromStringToByte(string in_Flux)
        {
            if (in_Flux == null)
                return null;
            try
            {
                return Convert.FromBase64String(in_Flux);
            }
            catch (FormatException ex)
            {
                throw new OxTransformationBase64DecodeStreamException(ex.Message, ex);
            }
        }
    }
}
