using System;
using System.Xml.Linq;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// A named parameter of a query: its value is given inline (VarType None) or taken from the
    /// session when the query runs (QueryDescriptorParamsGenerator). It travels in the descriptor's
    /// XML as an element named after this class.
    /// </summary>
    public class QueryDescriptorParameter : IQueryDescriptorParameter
    {
        public string Id { get; set; }

        public object Value { get; set; }

        public NodeValueDomainType VarType { get; set; }

        public XElement ToXml()
        {
            var xml = new XElement(GetType().Name);
            xml.SetAttribute("Id", Id);
            xml.SetAttribute("VarType", VarType);
            if (Value != null)
            {
                xml.SetAttribute("Type", Value.GetType());
                xml.SetAttribute("Value", Value);
            }
            return xml;
        }

        public void FromXml(XElement xml)
        {
            Id = xml.GetAttribute("Id");
            VarType = xml.GetEnumAttribute<NodeValueDomainType>("VarType");
            Type type = xml.GetTypeAttribute("Type");
            Value = type != null ? xml.GetAttribute("Value", type) : null;
        }

        public override string ToString()
        {
            return string.Format("{0} ({1}): {2}", Id, VarType, Value);
        }
    }
}
