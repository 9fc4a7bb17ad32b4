/*
 * Base for controls that carry a message text, activate themselves as soon as they are initialized
 * with a host, and show themselves through the message controller that this host creates.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using Controllers;
    using Helpers;
    using Layouts;
    using Programs;
    using SolraDex.AlyCE.UI.Common.Events;

    public abstract class BaseMessageControl : BaseControl
    {
        public string Message { get; set; }

        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);
            this.Activate();
        }

        /// <summary>
        /// Apre la finestra dell'hyperlink.
        /// </summary>
        public void Show()
        {
            ((IMessageController)(this.Host.CreateController(this))).Show();
        }
    }
}
