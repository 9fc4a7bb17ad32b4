/*
 * Creates the editor control for one entity property based on the property's format type.
 * Text-like types get a text area, password box or masked text box, dates get a date control, and
 * flags get a check box captioned with the property description. For flags, the value binding
 * becomes a checked-state binding. CreateControl throws when no PropertyDescriptor is set.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSValueDescriptor : ValueControlDescriptor
    {
        public TMSValueDescriptor(string name) : base(name)
        {
        }

        public bool IsPassword { get; set; }

        public bool IsMultiline { get; set; }

        /// <summary>
        /// Kept as text and handed only to the multiline text area.
        /// </summary>
        public String MaxLength { get; set; }

        /// <summary>
        /// Mask and MaskPlaceHolder reach only the single-line text box, not the text area or the
        /// password box.
        /// </summary>
        public string Mask { get; set; }
        public string MaskPlaceHolder { get; set; }

        /// <summary>
        /// False when no PropertyDescriptor is set, in which case CreateBindingConfig leaves the
        /// value binding to the base class.
        /// </summary>
        public bool IsFlag
        {
            get
            {
                if (PropertyDescriptor == null)
                    return false;
                return (PropertyDescriptor.PropertyDomainInfo.GEType == FormatTypeEnum.Flag);
            }
        }

        public override BaseControl CreateControl()
        {
            BaseControl ctrl = InferControlFromPropertyDescriptor();
            return Init(ctrl);
        }

        public override BaseBindingConfig CreateBindingConfig(
            BasePropertyBindingConfigDescriptor binding)
        {
            // Uses the same Flag test that selects the check box below, so a flag property gets a
            // checked binding that keeps the original binding mode.
            if (binding is ValuePropertyBindingConfigDescriptor &&
                IsFlag)
            {
                return new CheckedPropertyBindingConfig(binding.BindingProperty,
                    binding.BindingMode);
            }
            return base.CreateBindingConfig(binding);
        }

        private BaseControl InferControlFromPropertyDescriptor()
        {
            BaseControl ctrl = null;

            if (PropertyDescriptor == null)
               throw new ArgumentException(
                   string.Format("PropertyDescriptor nullo per il componente {0}. EntityPropertyPath o PropertyType errato o mancante",
                   Name));

            switch (PropertyDescriptor.PropertyDomainInfo.GEType)
            {
                case FormatTypeEnum.AlphaNumeric:
                case FormatTypeEnum.LargeText:
                case FormatTypeEnum.NotSpecified:
                case FormatTypeEnum.Numeric:
                case FormatTypeEnum.Price:
                case FormatTypeEnum.ApprPrice:
                case FormatTypeEnum.Lookup:
                case FormatTypeEnum.Percentual:
                case FormatTypeEnum.ITCode:
                case FormatTypeEnum.HiLoLookup:
                case FormatTypeEnum.Id:
                    // Multiline wins over password: with both set, a text area is created and
                    // IsPassword is ignored.
                    if (IsMultiline)
                    {
                        ctrl = new TMSTextArea
                                   {
                                       MaxLength = MaxLength
                                   };
                    }
                    else if (IsPassword)
                        ctrl = new TMSPasswordValue();
                    else
                    {
                        ctrl = new TMSTextValue
                                   {
                                       Mask = Mask,
                                       MaskPlaceHolder = MaskPlaceHolder
                                   };
                    }

                    // Copied only when true, so a false or null IsOperation leaves the control's
                    // own default. All three text controls must derive from BaseValueControl for
                    // this cast to succeed.
                    if (IsOperation.HasValue && IsOperation.Value)
                        ((BaseValueControl) ctrl).IsOperation = this.IsOperation.Value;
                    break;
                case FormatTypeEnum.Date:
                    ctrl = new TMSDate();
                    break;
                case FormatTypeEnum.Flag:
                    // A null Descriptions leaves the check box without a caption instead of
                    // throwing.
                    ctrl = new TMSCheckBox()
                               {
                                   Caption = PropertyDescriptor.Descriptions != null
                                                 ? PropertyDescriptor.Descriptions
                                                       .Description
                                                 : null
                               };
                    break;
            }
            // Format types not listed above leave ctrl null, and that null is what CreateControl
            // passes to Init.
            return ctrl;
        }
    }
}
