/*
 * Base for named statuses that switch between started and stopped and swap Description between a
 * per-status started text and a not-started text. Start and Stop act only when the state actually
 * changes.
 */
namespace SolraDex.AlyCE.Presentation
{
    public abstract class Status : IStatus
    {
        protected string DefaultStartedDescription { get; set; }
        protected string DefaultNotStartedDescription { get; set; }

        protected Status(string defaultStartedDescription, string defaultNotStartedDescription)
        {
            InitializeDefaultDescriptions(defaultStartedDescription, defaultNotStartedDescription);
            // Must run after the defaults are assigned, because it reads
            // DefaultNotStartedDescription.
            InitializeMiscProperties(DefaultNotStartedDescription);
        }

        private void InitializeDefaultDescriptions(string defaultStartedDescription, string defaultNotStartedDescription)
        {
            DefaultStartedDescription = defaultStartedDescription;
            DefaultNotStartedDescription = defaultNotStartedDescription;
        }

        private void InitializeMiscProperties(string defaultNotStartedDescription)
        {
            Description = defaultNotStartedDescription;
            IsStarted = false;
        }

        public bool IsStarted
        {
            get;
            protected set;
        }

        public string Description
        {
            get;
            // The public setter allows any text, but the next real Start or Stop overwrites it.
            set;
        }

        public virtual void Start()
        {
            Start(DefaultStartedDescription);
        }

        public virtual void Stop()
        {
            if (IsStarted)
            {
                IsStarted = false;
                Description = DefaultNotStartedDescription;
            }
        }

        public abstract string Name { get; }

        public virtual void Start(string message)
        {
            // Starting a status that is already started keeps the earlier message; for example,
            // Start("a") followed by Start("b") leaves "a".
            if (!IsStarted)
            {
                IsStarted = true;
                Description = message;
            }
        }
    }
}
