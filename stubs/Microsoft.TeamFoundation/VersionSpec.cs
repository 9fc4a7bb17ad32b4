// Stand-in for the Team Foundation version control client (see TfsTeamProjectCollection.cs).
using System;
using System.Globalization;

namespace Microsoft.TeamFoundation.VersionControl.Client
{
    /// <summary>
    /// A version of the items: the latest one, a changeset ("C123"), a date ("D2020-01-31") or a
    /// label ("Lname"); "T" is the latest.
    /// </summary>
    public abstract class VersionSpec
    {
        public static VersionSpec Latest
        {
            get { return LatestVersionSpec.Instance; }
        }

        public abstract string DisplayString { get; }

        public override string ToString()
        {
            return DisplayString;
        }

        public static VersionSpec ParseSingleSpec(string versionSpec, string user)
        {
            if (string.IsNullOrEmpty(versionSpec))
                throw new ArgumentNullException("versionSpec");
            var kind = char.ToUpperInvariant(versionSpec[0]);
            var value = versionSpec.Substring(1);
            int changeset;
            DateTime date;
            if (kind == 'T' && value.Length == 0)
                return Latest;
            if (kind == 'C' && int.TryParse(value, NumberStyles.None, CultureInfo.InvariantCulture, out changeset) && changeset > 0)
                return new ChangesetVersionSpec(changeset);
            if (char.IsDigit(versionSpec[0]) && int.TryParse(versionSpec, NumberStyles.None, CultureInfo.InvariantCulture, out changeset) && changeset > 0)
                return new ChangesetVersionSpec(changeset);
            if (kind == 'D' && DateTime.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, out date))
                return new DateVersionSpec(date);
            if (kind == 'L' && value.Length > 0)
                return new LabelVersionSpec(value);
            throw new FormatException("The version specification " + versionSpec + " is not valid.");
        }
    }

    public sealed class LatestVersionSpec : VersionSpec
    {
        internal static readonly LatestVersionSpec Instance = new LatestVersionSpec();

        public override string DisplayString { get { return "T"; } }
    }

    public sealed class ChangesetVersionSpec : VersionSpec
    {
        public ChangesetVersionSpec(int changeset)
        {
            ChangesetId = changeset;
        }

        public int ChangesetId { get; private set; }
        public override string DisplayString { get { return "C" + ChangesetId.ToString(CultureInfo.InvariantCulture); } }
    }

    public sealed class DateVersionSpec : VersionSpec
    {
        public DateVersionSpec(DateTime date)
        {
            Date = date;
        }

        public DateTime Date { get; private set; }
        public override string DisplayString { get { return "D" + Date.ToString("s", CultureInfo.InvariantCulture); } }
    }

    public sealed class LabelVersionSpec : VersionSpec
    {
        public LabelVersionSpec(string label)
        {
            Label = label;
        }

        public string Label { get; private set; }
        public override string DisplayString { get { return "L" + Label; } }
    }
}
