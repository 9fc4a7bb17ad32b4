/*
 * Worker pool whose workers are WorkerTh instances, each given the pool's high-priority flag; the
 * pool length goes to the base WorkingPool.
 */
namespace SolraDex.AlyCE.LongOperationEngine
{
    public class ThreadWorkingPool : WorkingPool
    {
        private readonly bool _highPriority; 

        public ThreadWorkingPool(int poolLength, bool highPriority) : base(poolLength)
        {
            _highPriority = highPriority;
        }

        protected override Worker CreateWorker()
        {
            return new WorkerTh(_highPriority);
        }
    }
}
