using System;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Controllers;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A progress bar over the form: an animation when Indeterminate, else a percentage with a
    /// text. Disposing it hides it on the client.
    /// </summary>
    public class TMSProgressBar : BaseMessageControl, IProgressReport
    {
        public bool Indeterminate { get; set; }

        private IProgressBarController Controller
        {
            get { return (IProgressBarController)Host.CreateController(this); }
        }

        public void ReportProgress(int percentage)
        {
            Controller.SetPercentage(percentage);
        }

        public void ReportProgress(int percentage, long code, params string[] args)
        {
            var controller = Controller;
            controller.SetMessage(((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(code, args));
            controller.SetPercentage(percentage);
        }

        protected override void DisposeManagedResources()
        {
            if (Host != null && IsActive)
            {
                Controller.Hide();
            }

            base.DisposeManagedResources();
        }
    }
}
