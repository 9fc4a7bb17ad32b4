/*
 * Turns single mail fields into pieces of a mailto URI. The abstract base stores the command name
 * and hands it, with one shared PRISATROInsensitiveStringComparer, to its base. Each concrete
 * command builds its piece in GetValue: empty input is handled first, otherwise Validate runs and
 * Format's result is appended to the name. The standard command writes "name=value", mailto writes
 * "mailto:value" after checking the address, and Attach writes "Attach=value" after checking that
 * the file exists.
 */
using System;
using System.Diagnostics;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.Network.EMail
{
    /// <summary>
    /// Contient les informations de construction d'un champs MAPI.
    /// </summary>
    [Serializable]
    [DebuggerDisplay("Name={Name};")]
    public abstract class AbstractractMAPICommand : PRISATROIdentifInstanceComparer<String, IMAPICommand>, IMAPICommand
    {
        private String _Name;
        /// <summary>
        /// Noms de la commande.
        /// </summary>
        public String Name
        {
            get { return _Name; }
        }

        /// <summary>
        /// Format la valeur de la commande.
        /// </summary>
        /// <param name="value">La valeur.</param>
        /// <returns>La valeur formatée.</returns>
        public abstract String Format(String value);

        /// <summary>
        /// Longueur maximum de la commande.
        /// </summary>
        public virtual Int32 MaxLength
        {
            // Default limit; MAPICommandStd replaces it with the length given to its constructor,
            // and the other commands keep 255.
            get { return 255; }
        }

        /// <summary>
        /// Valide la commande.
        /// </summary>
        /// <param name="value">La valeur.</param>
        public abstract void Validate(String value);

        /// <summary>
        /// Indique si la valeur vide est autorisée.
        /// </summary>
        public abstract Boolean AllowEmpty { get; }

        /// <summary>
        /// Retourne la valeur d'une commande.
        /// </summary>
        /// <param name="value">La valeur.</param>
        /// <returns>La valeur associée à la commande.</returns>
        public abstract String GetValue(String value);

        /// <summary>
        /// Static, so every command instance shares this one comparer.
        /// </summary>
        static IITCObjectComparer<String> comparer = new PRISATROInsensitiveStringComparer();

        /// <summary>
        /// The name is fixed here, because Name has no setter.
        /// </summary>
        protected AbstractractMAPICommand(String name)
            : base(name, comparer, false)
        {
            _Name = name;
        }
    }

    /// <summary>
    /// Les commandes MAPIs standard.
    /// </summary>
    [Serializable]
    public class MAPICommandStd : AbstractractMAPICommand
    {
        public MAPICommandStd(String name)
            : this(name, 255, true)
        {
        }

        public MAPICommandStd(String name, Int32 maxLength, Boolean allowEmpty)
            : base(name)
        {
            // Stored per instance; DefaultMAPIProvider creates its Subject and Body commands with
            // 255 and empty values allowed.
            this.maxLength = maxLength;
            this.allowEmpty = allowEmpty;
        }

        /// <summary>
        /// Returns the value unchanged, so spaces or "&amp;" inside a value reach the URI exactly
        /// as typed.
        /// </summary>
        public override String Format(String value)
        {
            return value;
        }

        Int32 maxLength;
        Boolean allowEmpty;

        public sealed override Int32 MaxLength
        {
            get { return maxLength; }
        }

        public override void Validate(String value)
        {
            // Throws only when empty values are disallowed. GetValue returns before calling this
            // for empty input, so only direct callers can reach the throw.
            if (!allowEmpty && Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                throw new PRISATROArgumentException(Name + " : value not defined!");
            }
        }

        public override Boolean AllowEmpty
        {
            get { return allowEmpty; }
        }

        public override String GetValue(String value)
        {
            // Null or empty input yields null, which leaves the field out; for example, the name
            // "Subject" with "Hi" yields "Subject=Hi".
            if (Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                return null;
            }
            else
            {
                Validate(value);
                return Name + "=" + Format(value);
            }
        }
    }

    /// <summary>
    /// Les la commande mailto.
    /// </summary>
    [Serializable]
    sealed class MAPICommanMailto : AbstractractMAPICommand
    {
        public MAPICommanMailto()
            : base("mailto")
        {
        }

        public override String Format(String value)
        {
            return value;
        }

        public override void Validate(String value)
        {
            // An empty address passes, matching AllowEmpty being true.
            if (Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                return;
            }
            if (!Ox.Framework.Sys.Utils.RegexUtils.IsValidEMailAddress(value))
            {
                throw new PRISATROMailAdressConverterException(Name + " : " + value);
            }
        }

        public override Boolean AllowEmpty
        {
            get { return true; }
        }

        public override String GetValue(String value)
        {
            if (Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                // Unlike the other commands, empty input still yields the bare scheme "mailto:",
                // so the caller still gets the start of a URI.
                return Name + ":";
            }
            else
            {
                Validate(value);
                // Validate runs first, so a malformed address such as "abc" throws before any text
                // is returned.
                return Name + ":" + Format(value);
            }
        }
    }

    /// <summary>
    /// Commande d'attachement.
    /// </summary>
    [Serializable]
    sealed class MAPICommandAttach : AbstractractMAPICommand
    {
        public MAPICommandAttach()
            : base("Attach")
        {
        }

        public override String Format(String value)
        {
            return value;
        }

        public override void Validate(String value)
        {
            if (Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                return;
            }
            // Only checks that the file exists. The path then passes through Format unchanged, so
            // "C:\a.txt" becomes "Attach=C:\a.txt".
            if (!Ox.Framework.Sys.Utils.FilesUtils.Exists(value))
            {
                throw new PRISATROArgumentException(Name + " : file not exist --> " + value);
            }
        }

        public override Boolean AllowEmpty
        {
            get { return true; }
        }

        public override String GetValue(String value)
        {
            if (Ox.Framework.Sys.Utils.STRUtils.IsNullOrEmpty(value))
            {
                // Null here leaves attachments out of the query.
                return null;
            }
            else
            {
                Validate(value);
                return Name + "=" + Format(value);
            }
        }
    }
}
