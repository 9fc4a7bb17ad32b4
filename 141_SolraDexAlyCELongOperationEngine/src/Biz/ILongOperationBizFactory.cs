/*
 * Contract for building the ILongOperationBiz object that handles a given LongOperation.
 */
using SolraDex.AlyCE.Dal.LongOperationEngine;
using SolraDex.AlyCE.LongOperation;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.LongOperationEngine.Biz
{
	public interface ILongOperationBizFactory
	{
		ILongOperationBiz Create(LongOperation longOperation);
	}
}
