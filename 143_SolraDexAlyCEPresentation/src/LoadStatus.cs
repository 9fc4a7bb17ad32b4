/*
 * The Load status: its description is empty while stopped and "Loading" when started without a
 * message.
 */
namespace SolraDex.AlyCE.Presentation
{
    public class LoadStatus : Status, ILoadStatus
    {
        protected LoadStatus()
            : base("Loading", "")
        {
        }

        public static LoadStatus Create()
        {
            return new LoadStatus();
        }


        public override string Name
        {
            get { return "Load"; }
        }
    }
}
