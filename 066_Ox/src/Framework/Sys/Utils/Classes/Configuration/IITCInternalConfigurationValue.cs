/*
 * Internal contract for a configuration value kept as a string, with an identifier, a settable
 * check flag and a settable object form, alongside a format message with one placeholder and a
 * validator callback signature.
 */
namespace Ox.Framework.Sys.Utils.Classes.Configuration
{
    internal interface IITCInternalConfigurationValue
    {
        string IdentifiantValue { get; }
        bool IsCheck { get; set; }
        string Value { get; }
        object ValueToObject { get; set; }
    }

    internal static class ITCSR
    {
        internal const string cst_Converter_Invalide_Type = "Impossible de convertir type autorisé {0}";
    }

    public delegate void PRISATROValidatorCallback(object value);
}
