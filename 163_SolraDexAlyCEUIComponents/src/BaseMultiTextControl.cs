/*
 * Splits one string value into fixed-width parts and rebuilds it from them, for a control whose
 * input is edited piece by piece. A subclass builds Parts in InitParts, which Init calls outside
 * design mode before sizing the layout to the parts' total width. When Value changes,
 * OnValueChanged cuts it across the parts. When the client edits one part, UpdatePart stores it,
 * lets OnCurrentPartValueSet adjust the parts, sends the resulting props back through the host's
 * controller, then calls AfterUpdatePart. ComputeValueFromParts goes the other way, padding and
 * joining the pieces, with hooks before and after for subclasses to veto or rewrite the key.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Parts stays null until a subclass's InitParts assigns it during Init, and most members here
    /// index into it.
    /// </summary>
    public abstract class BaseMultiTextControl : BaseValueControl
    {
        protected BaseMultiTextControl()
        {
            InternalTab = true;
        }

        public bool InternalTab { get; set; }

        public IList<MultiTextPart> Parts { get; set; }

        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);

            if (FrameworkServices.DesignProperties.IsDesignMode) return;

            InitParts();
            UpdateComponentWidth();
        }

        protected void UpdateComponentWidth()
        {
            // Mask.Size is NumChars times 10, so parts of 3 and 7 characters give a width of 100;
            // an equal width leaves LayoutInfo untouched.
            int width = Parts.Select(i => i.Mask.Size).Sum();

            var actualSize = LayoutInfo.Size;

            if (Math.Abs(actualSize.Width - width) < double.Epsilon) return;

            actualSize.Width = width;
            ((ILayoutInfoSet)LayoutInfo).Size = actualSize;
        }

        /// <summary>
        /// A null value is stored as empty. The subclass hook runs before the controller call, so
        /// the props it returns and any changes it makes to other parts are settled before the
        /// response for this part is sent.
        /// </summary>
        internal void UpdatePart(int index, string value)
        {
            if (index < 0) throw new ArgumentException("part");

            MultiTextPart part = Parts[index];
            // PreviousValue keeps the value before the last real change; a re-entry differing only
            // in case leaves it as is.
            if (part.PreviousValue == null || !string.Equals(value, part.Value, StringComparison.InvariantCultureIgnoreCase))
                part.PreviousValue = part.Value;
            part.Value = value ?? string.Empty;

            IDictionary<string, object> props = OnCurrentPartValueSet(index);

            var controller = (IMultiTextController)Host.CreateController(this);
            controller.SendValidationResponseCurrentPart(index, props);

            AfterUpdatePart(index, value);
        }

        internal virtual void AfterUpdatePart(int index, string value)
        {
        }

        /// <summary>
        /// Default result for an edited part: valid, no message, not blocking.
        /// </summary>
        protected virtual IDictionary<string, object> OnCurrentPartValueSet(int index)
        {
            return new Dictionary<string, object>
                                {
                                    {"valid", true},
                                    {"message", null},
                                    {"block", false}
                                };
        }

        protected override void OnValueChanged()
        {
            base.OnValueChanged();

            // Value is cast to string, so it must hold a string or null here.
            var key = (string)Value;

            UpdateAllParts(key);
        }

        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            bool oldValid = Valid;

            base.TrySetValue(dp, value, avoidEqualityCheck);

            bool newValid = Valid;

            if (!IsActive)
                return;

            // Nothing is sent while inactive; otherwise each send happens only when Valid reads
            // the same before and after the base call, and the error text is HTML-encoded first.
            if (dp == ValidProperty && oldValid == newValid)
            {
                Host.CreateController(this).SendProperty(ValidProperty.Name, Valid);
            }
            if (dp == ValidationErrorProperty && oldValid == newValid)
            {
                var controller = Host.CreateController(this);
                string encodedErrorMessage = Common.Helpers.Utils.HtmlEncode(ValidationError); 
                controller.SendProperty(ValidationErrorProperty.Name, encodedErrorMessage);
            }
        }

        /// <summary>
        /// An empty or null key clears every part. Otherwise the key is cut left to right by each
        /// part's NumChars, padded with spaces once it runs out, and characters past the total
        /// width are dropped; for parts of 3 and 5 chars, key "12345" gives "123" and "45   ".
        /// </summary>
        private void UpdateAllParts(string key)
        {
            if (string.IsNullOrEmpty(key))
            {
                foreach (var part in Parts)
                {
                    part.Value = string.Empty;
                }
                return;
            }
            int i = 0;

            var partValues = new List<string>();

            foreach (var part in Parts)
            {
                int partNumChars = part.Mask.NumChars;
                int partLastChar = i + partNumChars;

                string partValue;
                if (i >= key.Length)
                {
                    partValue = string.Join(string.Empty, Enumerable.Repeat(" ", partNumChars));
                }
                else if (partLastChar > key.Length)
                {
                    partValue = key.Substring(i);
                    partValue += string.Join(string.Empty, Enumerable.Repeat(" ", partNumChars - partValue.Length));
                }
                else
                {
                    partValue = key.Substring(i, partNumChars);
                }

                partValues.Add(partValue);

                i += partNumChars;
            }

            // Every value is computed before any part is assigned, and each must be exactly
            // NumChars long or the method logs and throws.
            for (int index = 0; index < partValues.Count; index++)
            {
                var part = Parts[index];

                string partValue = partValues[index] ?? string.Empty;
                if (partValue.Length != part.Mask.NumChars)
                {
                    Logger.Error("invalid status: 'value.Length' should be equal to 'NumChars'");
                    throw new ArgumentException("invalid status: 'value.Length' should be equal to 'NumChars'");
                }
                part.Value = partValue;
            }
        }

        internal virtual void OnFocusPart(int index)
        {
        }

        protected abstract void InitParts();
        
        /// <summary>
        /// arr needs one entry per part, and a veto from BeforeComputeValueFromParts gives an empty
        /// key. Each entry, null counted as empty, is padded with its part's EmptyCharValue on the
        /// side set by Alignment and written back into arr, so the caller's array changes; a
        /// right-aligned numeric part of 4 turns "12" into "0012".
        /// </summary>
        internal virtual string ComputeValueFromParts(string[] arr)
        {
            if (arr == null) throw new ArgumentNullException("arr");

            if (arr.Length != Parts.Count)
                throw new ArgumentException(string.Format("expected {0} but was {1}", Parts.Count, arr.Length), "arr");

            if (!BeforeComputeValueFromParts(arr))
                return string.Empty;

            string key;


            for (int i = 0; i < arr.Length; i++)
            {
                string p = arr[i] ?? string.Empty;
                MultiTextPart part = Parts[i];

                string value = MultiTextPart.FillPart(part, p, part.EmptyCharValue);
                
                arr[i] = value;
            }

            key = string.Join(string.Empty, arr);

            AfterComputeValue(ref key);
            return key;
        }

        internal virtual void AfterComputeValue(ref string newValue)
        {
        }

        internal virtual bool BeforeComputeValueFromParts(string[] arr)
        {
            return true;
        }

        /// <summary>
        /// Returns the index of the first enabled part, or Parts.Count when none is enabled.
        /// </summary>
        protected int GetFirstValidPartIndex()
        {
            int index = 0;
            foreach (var part in Parts)
            {
                if (part.Enabled)
                {
                    break;
                }
                index++;
            }
            return index;
        }
    }
}
