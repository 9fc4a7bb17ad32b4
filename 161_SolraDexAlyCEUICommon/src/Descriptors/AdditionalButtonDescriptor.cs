/*
 * Carries the data for one extra toolbar button: its name, a numeric caption id, and the names of
 * the methods to run and to check first. TMSToolbarDescriptor and TMSToolbarGridDescriptor hand
 * lists of these to their toolbars.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class AdditionalButtonDescriptor
    {
        public AdditionalButtonDescriptor(string name, long captionId,
            string executeMethodName, string canExecuteMethodName)
        {
            Name = name;
            CaptionId = captionId;
            ExecuteMethodName = executeMethodName;
            CanExecuteMethodName = canExecuteMethodName;
        }

        public string Name { get; set; }

        public long CaptionId { get; set; }
        /// <summary>
        /// The constructor does not set this, so it stays null unless assigned afterwards.
        /// </summary>
        public string Image { get; set; }

        public string ExecuteMethodName { get; set; }
        public string CanExecuteMethodName { get; set; }
    }
}
