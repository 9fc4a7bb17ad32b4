// Stand-in for the CommandLineParser 1.9 API, written from its callers in this tree:
// Parser.Default.ParseArguments(args, options) fills the [Option] properties of the options object
// ("-s value", "-svalue", "--name value", "--name=value"; a bool option is a switch) after setting
// their DefaultValue, records errors in the [ParserState] property and, when the arguments are
// wrong or help is asked for ("--help", "-?"), writes the [HelpOption] method's text and returns false.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;

namespace CommandLine
{
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public sealed class OptionAttribute : Attribute
    {
        public OptionAttribute(char shortName) : this(shortName, null)
        {
        }

        public OptionAttribute(string longName) : this(null, longName)
        {
        }

        public OptionAttribute(char shortName, string longName) : this((char?)shortName, longName)
        {
        }

        private OptionAttribute(char? shortName, string longName)
        {
            ShortName = shortName;
            LongName = longName;
        }

        public char? ShortName { get; private set; }
        public string LongName { get; private set; }
        public bool Required { get; set; }
        public object DefaultValue { get; set; }
        public string HelpText { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method, AllowMultiple = false)]
    public sealed class HelpOptionAttribute : Attribute
    {
        public HelpOptionAttribute()
        {
            LongName = "help";
            ShortName = '?';
        }

        public char? ShortName { get; set; }
        public string LongName { get; set; }
        public string HelpText { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public sealed class ParserStateAttribute : Attribute
    {
    }

    public sealed class BadOptionInfo
    {
        public char? ShortName { get; internal set; }
        public string LongName { get; internal set; }
    }

    public sealed class ParsingError
    {
        public ParsingError()
        {
            BadOption = new BadOptionInfo();
        }

        public BadOptionInfo BadOption { get; private set; }
        public bool ViolatesRequired { get; internal set; }
        public bool ViolatesFormat { get; internal set; }
    }

    public interface IParserState
    {
        IList<ParsingError> Errors { get; }
    }

    public sealed class ParserState : IParserState
    {
        public ParserState()
        {
            Errors = new List<ParsingError>();
        }

        public IList<ParsingError> Errors { get; private set; }
    }

    public sealed class ParserSettings
    {
        public ParserSettings()
        {
            CaseSensitive = true;
        }

        public bool CaseSensitive { get; set; }
        public bool IgnoreUnknownArguments { get; set; }
        public TextWriter HelpWriter { get; set; }
    }

    public class Parser
    {
        private static readonly Parser DefaultParser = new Parser(new ParserSettings { HelpWriter = Console.Error });
        private readonly ParserSettings _settings;

        public Parser() : this(new ParserSettings())
        {
        }

        public Parser(ParserSettings settings)
        {
            _settings = settings ?? new ParserSettings();
        }

        public static Parser Default
        {
            get { return DefaultParser; }
        }

        public ParserSettings Settings
        {
            get { return _settings; }
        }

        public bool ParseArguments(string[] args, object options)
        {
            if (args == null) throw new ArgumentNullException("args");
            if (options == null) throw new ArgumentNullException("options");
            var type = options.GetType();
            var comparison = _settings.CaseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            var properties = type.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Select(p => new { Property = p, Option = (OptionAttribute)p.GetCustomAttributes(typeof(OptionAttribute), true).FirstOrDefault() })
                .Where(p => p.Option != null)
                .ToList();
            var helpMethod = type.GetMethods(BindingFlags.Public | BindingFlags.Instance)
                .FirstOrDefault(m => m.GetCustomAttributes(typeof(HelpOptionAttribute), true).Any() && m.ReturnType == typeof(string) && m.GetParameters().Length == 0);
            var help = helpMethod == null ? null : (HelpOptionAttribute)helpMethod.GetCustomAttributes(typeof(HelpOptionAttribute), true).First();
            var state = new ParserState();

            foreach (var p in properties)
                if (p.Option.DefaultValue != null) p.Property.SetValue(options, Convert(p.Option.DefaultValue, p.Property.PropertyType));

            var seen = new HashSet<PropertyInfo>();
            bool helpRequested = false;
            for (int i = 0; i < args.Length; i++)
            {
                var arg = args[i];
                string name;
                string value = null;
                bool isLong;
                if (arg.StartsWith("--", StringComparison.Ordinal) && arg.Length > 2)
                {
                    isLong = true;
                    name = arg.Substring(2);
                    var equals = name.IndexOf('=');
                    if (equals >= 0)
                    {
                        value = name.Substring(equals + 1);
                        name = name.Substring(0, equals);
                    }
                }
                else if (arg.StartsWith("-", StringComparison.Ordinal) && arg.Length > 1)
                {
                    isLong = false;
                    name = arg.Substring(1, 1);
                    if (arg.Length > 2) value = arg.Substring(2).TrimStart('=');
                }
                else
                {
                    if (!_settings.IgnoreUnknownArguments) state.Errors.Add(new ParsingError { ViolatesFormat = true, BadOption = { LongName = arg } });
                    continue;
                }

                if (help != null && (isLong ? string.Equals(name, help.LongName, comparison) : help.ShortName.HasValue && name[0] == help.ShortName.Value))
                {
                    helpRequested = true;
                    continue;
                }

                var match = properties.FirstOrDefault(p => isLong
                    ? p.Option.LongName != null && string.Equals(p.Option.LongName, name, comparison)
                    : p.Option.ShortName.HasValue && string.Equals(p.Option.ShortName.Value.ToString(), name, comparison));
                if (match == null)
                {
                    if (!_settings.IgnoreUnknownArguments)
                        state.Errors.Add(new ParsingError { BadOption = { LongName = isLong ? name : null, ShortName = isLong ? (char?)null : name[0] } });
                    continue;
                }

                var propertyType = match.Property.PropertyType;
                if (propertyType == typeof(bool) && value == null)
                {
                    match.Property.SetValue(options, true);
                    seen.Add(match.Property);
                    continue;
                }
                if (value == null)
                {
                    if (i + 1 >= args.Length)
                    {
                        state.Errors.Add(new ParsingError { ViolatesFormat = true, BadOption = { LongName = match.Option.LongName, ShortName = match.Option.ShortName } });
                        continue;
                    }
                    value = args[++i];
                }
                try
                {
                    match.Property.SetValue(options, Convert(value, propertyType));
                    seen.Add(match.Property);
                }
                catch (Exception)
                {
                    state.Errors.Add(new ParsingError { ViolatesFormat = true, BadOption = { LongName = match.Option.LongName, ShortName = match.Option.ShortName } });
                }
            }

            foreach (var p in properties.Where(p => p.Option.Required && !seen.Contains(p.Property)))
                state.Errors.Add(new ParsingError { ViolatesRequired = true, BadOption = { LongName = p.Option.LongName, ShortName = p.Option.ShortName } });

            var stateProperty = type.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .FirstOrDefault(p => p.GetCustomAttributes(typeof(ParserStateAttribute), true).Any() && typeof(IParserState).IsAssignableFrom(p.PropertyType));
            if (stateProperty != null && stateProperty.CanWrite) stateProperty.SetValue(options, state);

            if (!helpRequested && state.Errors.Count == 0) return true;
            if (helpMethod != null && _settings.HelpWriter != null)
                _settings.HelpWriter.WriteLine((string)helpMethod.Invoke(options, null));
            return false;
        }

        private static object Convert(object value, Type type)
        {
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (target.IsInstanceOfType(value)) return value;
            if (target.IsEnum) return Enum.Parse(target, value.ToString(), true);
            return System.Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
        }
    }
}
