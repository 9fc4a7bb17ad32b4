/*
 * An IVB6Property whose Value holds a list of nested properties. Value starts as an empty list,
 * and the named constructor replaces it with the given list.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
    public class VB6PropertyObject : IVB6Property
    {
        #region types
        public VB6PropertyObject()
        {
            this.Value = new List<IVB6Property>();
        }

        public VB6PropertyObject(string name, IList<VB6Property> properties) : this()
        {
            this.Name = name;

            this.Value = properties;
        }


        public string Name { get; set; }

        public object Value { get; set; }
        #endregion


    }
}
