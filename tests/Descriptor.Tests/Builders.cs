using System.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace Descriptor.Tests
{
    /// <summary>Test helper: small business descriptors built with the metadata's own methods.</summary>
    internal static class Builders
    {
        public static BizDescriptor Biz(string bizName = "OrderBiz", string rootName = "Order")
        {
            var biz = BizDescriptor.MakeDefaultDescriptor(bizName, "Sales");
            biz.TypeInfoDescriptor = new TypeInfoDescriptor();
            biz.EntityRoot = Entity(rootName, biz);
            return biz;
        }

        public static EntityDescriptor Entity(string name, BizDescriptor biz)
        {
            var entity = EntityDescriptor.MakeDefaultDescriptor(name, new List<string> { biz.BizName });
            entity.BizDescriptor = biz;
            entity.Descriptions = Descriptions(name);
            entity.TypeInfoDescriptor.Activation = new ActivationInfo("Sales.Model." + name, "Sales.Model");
            var key = entity.AddTextPropertyDescriptor("Code", true, true, 10);
            key.Descriptions = Descriptions("Code");
            return entity;
        }

        public static Descriptions Descriptions(string text)
        {
            return new Descriptions { ShortDescription = text, Description = text, InfoLine = text };
        }
    }
}
