/*
 * Long-running operation that runs the base Execute logic, then writes a trace line to the
 * console, and reports a fixed biz name to its base.
 */
using System;
using SolraDex.AlyCE.LongOperationEngine;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class EntityLopFWBizDal
        : LongOperationBaseImpl<SolraDex.Alyante.FW_TabelleModulo.EntityLopFW>
    {
        public override void Execute()
        {
            base.Execute();
            Console.WriteLine("EntityLopFWImpl.Execute");
        }

        protected override string MetaDataBizName
        {
            get
            {
                return "EntityLopFWBiz";
            }
        }
    }
}
