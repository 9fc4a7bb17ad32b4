/*
 * Before a multi-text part is updated, trims whitespace from article parts on the side opposite
 * their alignment; all other parts pass through after the base handling.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSArticoloController : BaseMultiTextController
    {
        public TMSArticoloController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        protected override void BeforeUpdate(MultiTextPart part)
        {
            base.BeforeUpdate(part);

            // Parts that are not articles, and articles with a null or empty value, keep the value
            // left by the base handling.
            if (!(part is MultiTextArticolo))
            {
                return;
            }

            if (string.IsNullOrEmpty(part.Value))
            {
                return;
            }

            string value;
            // Left keeps leading spaces, so " A  " becomes " A"; Right keeps trailing spaces, so "
            // A " becomes "A ".
            switch (part.Alignment)
            {
                case MultiTextAlignmentType.Left:
                    value = part.Value.TrimEnd();
                    break;
                case MultiTextAlignmentType.Right:
                    value = part.Value.TrimStart();
                    break;
                // A non-empty article part with any other alignment throws.
                default:
                    throw new ArgumentOutOfRangeException();
            }

            part.Value = value;
        }
    }
}
