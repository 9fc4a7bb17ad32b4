using System;

namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Represents a value of a IEnableComponent
    /// </summary>
    public class EnableValue
    {
        /// <summary>
        /// A mutable boolean wrapper. Equality and the hash code follow IsEnabled.
        /// </summary>
        public EnableValue(bool initialValue)
        {
            InitializeProperties(initialValue);
        }

        private void InitializeProperties(bool value)
        {
            IsEnabled = value;
        }

        public override bool Equals(object obj)
        {
            return obj != null &&
                   obj is EnableValue &&
                   IsEnabled.Equals((obj as EnableValue).IsEnabled);
        }

        /// <summary>
        /// The hash code changes whenever IsEnabled changes, so this value should not be mutated
        /// while it is a key in a dictionary.
        /// </summary>
        public override int GetHashCode()
        {
            return IsEnabled.GetHashCode();
        }

        public override string ToString()
        {
            return IsEnabled.ToString();
        }

        /// <summary>
        /// Negates the current value of this object
        /// </summary>
        public EnableValue Negate()
        {
            // Negate, And and Or change this instance and return it. Clone first when the original
            // must stay unchanged.
            IsEnabled = !IsEnabled;

            return this;
        }

        /// <summary>
        /// Performs an AND operation between this object and v
        /// </summary>
        public EnableValue And(EnableValue v)
        {
            // Throws NullReferenceException when v is null.
            IsEnabled = IsEnabled && v.IsEnabled;

            return this;
        }

        /// <summary>
        /// Performs an OR operation between this object and v
        /// </summary>
        public EnableValue Or(EnableValue v)
        {
            IsEnabled = IsEnabled || v.IsEnabled;

            return this;
        }

        public bool IsEnabled { get; set; }

        public EnableValue Clone()
        {
            return new EnableValue(IsEnabled);
        }
    }
}
