/*
 * Describes a named, string-identified command value with a length limit and an empty-value rule,
 * plus methods to format, validate and extract a value.
 */
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IMAPICommand :  IITCIdInstance<string, IMAPICommand>
    {

        string Name { get; }

        int MaxLength { get; }

        bool AllowEmpty { get; }

        string Format(string value);
        void Validate(string value);
        string GetValue(string value);
    }
}
